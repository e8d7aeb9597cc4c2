-- Storage plans (ClsPlans); plan_type 0 Day, 1 Week, 2 Other.
CREATE TABLE IF NOT EXISTS dt_plans (
    plan_id      INT  NOT NULL PRIMARY KEY,
    plan_name    TEXT NOT NULL DEFAULT '',
    plan_type    INT  NOT NULL DEFAULT 0,
    plan_enabled INT  NOT NULL DEFAULT 0,
    device_id    INT  NOT NULL DEFAULT 0
);
