-- Actions of a plan date (ClsPlanActions); act_type 0 snapshot, 1 record; times are HHmmss
-- text; act_interval in seconds; act_order a comma list of presets.
CREATE TABLE IF NOT EXISTS dt_plan_acts (
    plan_date_id   INT  NOT NULL,
    act_type       INT  NOT NULL,
    act_start_time TEXT NOT NULL,
    act_end_time   TEXT NOT NULL DEFAULT '',
    act_interval   INT  NOT NULL DEFAULT 0,
    act_order      TEXT NOT NULL DEFAULT '',
    PRIMARY KEY (plan_date_id, act_type, act_start_time)
);
