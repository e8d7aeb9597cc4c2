-- Saved OSD overlays per device (ClsDBOSDs), after ONVIF's OSD structure. The texts a camera
-- may leave out (a plain text has no date format) may be NULL: ClsDBOSDs reads them with DBStr2Disp.
CREATE TABLE IF NOT EXISTS dt_osds (
    device_id          INT    NOT NULL,
    osd_token          TEXT   NOT NULL,
    osd_type           TEXT   DEFAULT '',
    osd_pos_type       TEXT   DEFAULT '',
    osd_pos_x          DOUBLE NOT NULL DEFAULT 0,
    osd_pos_y          DOUBLE NOT NULL DEFAULT 0,
    osd_txt_type       TEXT   DEFAULT '',
    osd_txt_date_fmt   TEXT   DEFAULT '',
    osd_txt_time_fmt   TEXT   DEFAULT '',
    osd_txt_fsize      INT    NOT NULL DEFAULT 0,
    osd_txt_fcolor_x   DOUBLE NOT NULL DEFAULT 0,
    osd_txt_fcolor_y   DOUBLE NOT NULL DEFAULT 0,
    osd_txt_fcolor_z   DOUBLE NOT NULL DEFAULT 0,
    osd_txt_bcolor_x   DOUBLE NOT NULL DEFAULT 0,
    osd_txt_bcolor_y   DOUBLE NOT NULL DEFAULT 0,
    osd_txt_bcolor_z   DOUBLE NOT NULL DEFAULT 0,
    osd_txt_plain      TEXT   DEFAULT '',
    osd_txt_ex_channel INT    NOT NULL DEFAULT 0,
    osd_img_path       TEXT   NOT NULL DEFAULT '',
    PRIMARY KEY (device_id, osd_token)
);
