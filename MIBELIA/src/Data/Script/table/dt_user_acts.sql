-- Log of user actions (ClsDBUsers.AddUserAction); rows are only ever added.
CREATE TABLE IF NOT EXISTS dt_user_acts (
    act_time      TEXT   NOT NULL DEFAULT '',
    act_type      INT    NOT NULL DEFAULT 0,
    act_status    INT    NOT NULL DEFAULT 0,
    user_id       INT    NOT NULL DEFAULT 0,
    user_name     TEXT   NOT NULL DEFAULT '',
    user_pwd      TEXT   NOT NULL DEFAULT '',
    pc_name       TEXT   NOT NULL DEFAULT '',
    pc_int_ip     TEXT   NOT NULL DEFAULT '',
    pc_ext_ip     TEXT   NOT NULL DEFAULT '',
    pc_os         TEXT   NOT NULL DEFAULT '',
    pc_cpu        TEXT   NOT NULL DEFAULT '',
    pc_mobo       TEXT   NOT NULL DEFAULT '',
    pc_ram        TEXT   NOT NULL DEFAULT '',
    pc_disk       TEXT   NOT NULL DEFAULT '',
    pc_others     TEXT   NOT NULL DEFAULT '',
    ps_id         BIGINT NOT NULL DEFAULT 0,
    ver           TEXT   NOT NULL DEFAULT '',
    ver_time      TEXT   NOT NULL DEFAULT '',
    uploaded_time TEXT   NOT NULL DEFAULT ''
);
