-- Settings as name/value pairs (ClsDBConfig.ConfigNameEnum, plus "PortName").
CREATE TABLE IF NOT EXISTS dt_config (
    config_name  TEXT NOT NULL PRIMARY KEY,
    config_value TEXT NOT NULL DEFAULT ''
);
