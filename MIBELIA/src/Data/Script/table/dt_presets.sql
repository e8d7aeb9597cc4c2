-- Custom presets (ClsDBPresets); preset_image n shows data\icons\preset_n.png.
CREATE TABLE IF NOT EXISTS dt_presets (
    preset_id      INT  NOT NULL PRIMARY KEY,
    preset_name    TEXT NOT NULL DEFAULT '',
    preset_value   INT  NOT NULL DEFAULT 0,
    preset_tooltip TEXT NOT NULL DEFAULT '',
    preset_image   INT  NOT NULL DEFAULT 0,
    preset_order   INT  NOT NULL DEFAULT 0
);
