-- Cameras (ClsDBDevices); device_type 0 IPC, 1 ICAM, 2 AID, 3 CNICAM; username and password Base64.
CREATE TABLE IF NOT EXISTS dt_devices (
    device_id   INT  NOT NULL PRIMARY KEY,
    device_name TEXT NOT NULL DEFAULT '',
    point_id    INT  NOT NULL DEFAULT 0,
    device_ip   TEXT NOT NULL DEFAULT '',
    device_port INT  NOT NULL DEFAULT 0,
    device_mac  TEXT NOT NULL DEFAULT '',
    device_type INT  NOT NULL DEFAULT 0,
    device_sn   TEXT NOT NULL DEFAULT '',
    username    TEXT NOT NULL DEFAULT '',
    password    TEXT NOT NULL DEFAULT ''
);
