-- Industrial-camera features a user marked as favourite on a device (ClsDBICamFeatures).
CREATE TABLE IF NOT EXISTS dt_icam_favorites (
    feature_name TEXT NOT NULL,
    user_id      INT  NOT NULL,
    device_id    INT  NOT NULL,
    PRIMARY KEY (feature_name, user_id, device_id)
);
