-- Dates of a plan (ClsPlanDates); plan_date "00000000" daily, "0000000d" weekday (Monday 1),
-- or yyyyMMdd, so it stays text.
CREATE TABLE IF NOT EXISTS dt_plan_dates (
    plan_date_id     INT  NOT NULL PRIMARY KEY,
    plan_id          INT  NOT NULL DEFAULT 0,
    plan_date        TEXT NOT NULL DEFAULT '',
    plan_date_status INT  NOT NULL DEFAULT 0
);
