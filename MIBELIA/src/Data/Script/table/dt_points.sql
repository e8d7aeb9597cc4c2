-- Monitor points (ClsDBPoints), a tree by parent_point_id; ids start at 1.
CREATE TABLE IF NOT EXISTS dt_points (
    point_id        INT  NOT NULL PRIMARY KEY,
    point_name      TEXT NOT NULL DEFAULT '',
    parent_point_id INT  NOT NULL DEFAULT 0
);
