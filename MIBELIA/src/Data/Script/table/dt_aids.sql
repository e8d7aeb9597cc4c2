-- Aid boxes (ClsDBAids), each tied to a device; username and password Base64.
CREATE TABLE IF NOT EXISTS dt_aids (
    aid_id    INT  NOT NULL PRIMARY KEY,
    device_id INT  NOT NULL DEFAULT 0,
    aid_name  TEXT NOT NULL DEFAULT '',
    aid_ip    TEXT NOT NULL DEFAULT '',
    aid_port  INT  NOT NULL DEFAULT 0,
    aid_mac   TEXT NOT NULL DEFAULT '',
    aid_type  INT  NOT NULL DEFAULT 0,
    username  TEXT NOT NULL DEFAULT '',
    password  TEXT NOT NULL DEFAULT ''
);
