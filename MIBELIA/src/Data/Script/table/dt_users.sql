-- Users (ClsDBUsers); user_name and user_pwd hold Base64 text.
CREATE TABLE IF NOT EXISTS dt_users (
    user_id   INT  NOT NULL PRIMARY KEY,
    user_name TEXT NOT NULL DEFAULT '',
    user_pwd  TEXT NOT NULL DEFAULT '',
    user_ques TEXT NOT NULL DEFAULT '',
    user_ans  TEXT NOT NULL DEFAULT ''
);
