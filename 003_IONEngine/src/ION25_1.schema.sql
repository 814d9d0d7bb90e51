-- The schema of the ION station database ION25_1.udb (SQLite). BaseObj makes a missing database file from
-- this text: every table and column the record classes name, the saved query qry_restore_operations_display
-- as a view, and the one global_settings row the engine reads.
-- Types follow the Access ones: Number -> INT (Long Integer), SMALLINT (Integer), BIGINT (byte counts),
-- DECIMAL; Yes/No -> BIT; Date/Time -> DATETIME; Text/Memo -> TEXT/MEMO, compared without case as Jet does;
-- AutoNumber -> INTEGER PRIMARY KEY AUTOINCREMENT. Number fields default to 0 and Yes/No fields to No, as
-- Access makes them.

CREATE TABLE global_settings (
    gs_fun_id TEXT COLLATE NOCASE,
    gs_client_port INT NOT NULL DEFAULT 0,
    gs_station_id INT DEFAULT 0,
    gs_license_id INT DEFAULT 0,
    gs_license_type INT DEFAULT 0,
    gs_can_backup BIT DEFAULT 0,
    gs_can_send BIT DEFAULT 0,
    gs_can_receive BIT DEFAULT 0,
    gs_allow_exchange BIT DEFAULT 0,
    gs_allow_sql_server BIT DEFAULT 0,
    gs_monitored BIT DEFAULT 0,
    gs_server_ip TEXT COLLATE NOCASE NOT NULL,
    gs_server_port INT NOT NULL DEFAULT 0,
    gs_last_server_communication DATETIME,
    gs_license_expires BIT DEFAULT 0,
    gs_expiration_date DATETIME,
    gs_registration_state INT DEFAULT 0,
    gs_license_state INT DEFAULT 0,
    gs_timeout INT NOT NULL DEFAULT 0,
    gs_disconnect_period INT NOT NULL DEFAULT 0,
    gs_receive_path TEXT COLLATE NOCASE,
    gs_user_station_name TEXT COLLATE NOCASE,
    gs_receive_state INT DEFAULT 0,
    gs_version_downloaded TEXT COLLATE NOCASE,
    gs_send_buffer INT NOT NULL DEFAULT 0,
    gs_receive_buffer INT NOT NULL DEFAULT 0,
    gs_chunk_size INT NOT NULL DEFAULT 0,
    gs_allocated_space INT DEFAULT 0,
    gs_naming_convention TEXT COLLATE NOCASE,
    gs_purge_rule INT DEFAULT 0,
    gs_purge_value INT DEFAULT 0,
    gs_current_display_job TEXT COLLATE NOCASE,
    gs_remote_access_prompt BIT DEFAULT 0,
    gs_remote_access_prompt_timeout INT DEFAULT 0,
    gs_remote_access_prompt_timeout_action INT DEFAULT 0,
    gs_throttle_scheduled BIT DEFAULT 0,
    gs_throttle_value INT DEFAULT 0,
    gs_throttle_start DATETIME,
    gs_throttle_end DATETIME,
    gs_throttle_days TEXT COLLATE NOCASE,
    gs_file_copy_buffer INT NOT NULL DEFAULT 0,
    gs_email_job_notification_type INT DEFAULT 0,
    gs_email_auto_notification_type INT DEFAULT 0,
    gs_email_notification_subject TEXT COLLATE NOCASE,
    gs_email_notification_addresses MEMO COLLATE NOCASE,
    gs_email_notification_time DATETIME,
    gs_email_inactivity_value INT DEFAULT 0,
    gs_start_in_system_tray BIT DEFAULT 0,
    gs_show_in_tray BIT DEFAULT 0,
    gs_show_hidden_files BIT DEFAULT 0,
    gs_show_remote BIT DEFAULT 0,
    gs_auto_update BIT DEFAULT 0,
    gs_options TEXT COLLATE NOCASE,
    gs_engine_status INT DEFAULT 0
);

CREATE TABLE jobs (
    jo_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    jo_name TEXT COLLATE NOCASE,
    jo_description TEXT COLLATE NOCASE,
    jo_created DATETIME,
    jo_last_updated DATETIME,
    jo_compression INT DEFAULT 0,
    jo_encryption INT DEFAULT 0,
    jo_status INT DEFAULT 0,
    jo_type INT DEFAULT 0,
    jo_monitored INT DEFAULT 0,
    jo_options TEXT COLLATE NOCASE,
    jo_skip_ion_files BIT DEFAULT 0,
    jo_power_option INT DEFAULT 0,
    jo_naming_convention TEXT COLLATE NOCASE,
    jo_process_priority INT DEFAULT 0,
    jo_run_now BIT DEFAULT 0,
    jo_scheduled BIT DEFAULT 0,
    jo_schedule_type INT DEFAULT 0,
    jo_schedule_interval DECIMAL DEFAULT 0,
    jo_schedule_time DATETIME,
    jo_monday BIT DEFAULT 0,
    jo_tuesday BIT DEFAULT 0,
    jo_wednesday BIT DEFAULT 0,
    jo_thursday BIT DEFAULT 0,
    jo_friday BIT DEFAULT 0,
    jo_saturday BIT DEFAULT 0,
    jo_sunday BIT DEFAULT 0,
    jo_last_ran DATETIME,
    jo_owning_job INT DEFAULT 0,
    jo_verification INT DEFAULT 0,
    jo_purge_rule INT DEFAULT 0,
    jo_purge_value INT DEFAULT 0,
    jo_backup_type INT DEFAULT 0,
    jo_destination_path TEXT COLLATE NOCASE,
    jo_output_file_type INT DEFAULT 0,
    jo_process_type INT DEFAULT 0,
    jo_password TEXT COLLATE NOCASE,
    jo_destination_station_id INT DEFAULT 0,
    jo_connect_type INT DEFAULT 0
);

CREATE TABLE job_files (
    jf_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    jf_job_id_fk INT DEFAULT 0,
    jf_path MEMO COLLATE NOCASE,
    jf_include_subfolders BIT DEFAULT 0,
    jf_status INT DEFAULT 0
);

CREATE TABLE job_commands (
    jc_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    jc_job_id_fk INT DEFAULT 0,
    jc_type INT DEFAULT 0,
    jc_command TEXT COLLATE NOCASE,
    jc_arguments TEXT COLLATE NOCASE,
    jc_working_path TEXT COLLATE NOCASE,
    jc_timeout INT DEFAULT 0
);

CREATE TABLE job_exclude_rules (
    jx_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    jx_job_id_fk INT DEFAULT 0,
    jx_rule INT DEFAULT 0,
    jx_value TEXT COLLATE NOCASE
);

CREATE TABLE global_exclude_rules (
    ef_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    ef_rule INT DEFAULT 0,
    ef_value TEXT COLLATE NOCASE,
    ef_description TEXT COLLATE NOCASE
);

CREATE TABLE job_database_servers (
    jd_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    jd_job_id_fk INT DEFAULT 0,
    jd_server_name TEXT COLLATE NOCASE,
    jd_username TEXT COLLATE NOCASE,
    jd_password TEXT COLLATE NOCASE,
    jd_authentication INT DEFAULT 0,
    jd_type SMALLINT DEFAULT 0,
    jd_verify SMALLINT DEFAULT 0,
    jd_checksum BIT DEFAULT 0,
    jd_append BIT DEFAULT 0,
    jd_status INT DEFAULT 0
);

CREATE TABLE server_databases (
    sd_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    sd_db_server_id_fk INT DEFAULT 0,
    sd_name TEXT COLLATE NOCASE,
    sd_status INT DEFAULT 0
);

CREATE TABLE job_exchange_servers (
    je_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    je_job_id_fk INT DEFAULT 0,
    je_exchange_server_name TEXT COLLATE NOCASE,
    je_status INT DEFAULT 0
);

CREATE TABLE exchange_storage_groups (
    sg_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    sg_exchange_server_id_fk INT DEFAULT 0,
    sg_storage_group TEXT COLLATE NOCASE
);

CREATE TABLE job_programs (
    jp_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    jp_job_id_fk INT DEFAULT 0,
    jp_program INT DEFAULT 0,
    jp_close BIT DEFAULT 0,
    jp_restart BIT DEFAULT 0,
    jp_status INT DEFAULT 0
);

CREATE TABLE program_files (
    pf_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    pf_program_id_fk INT DEFAULT 0,
    pf_path TEXT COLLATE NOCASE,
    pf_status INT DEFAULT 0
);

CREATE TABLE backup_records (
    bp_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    bp_job_id_fk INT DEFAULT 0,
    bp_start DATETIME,
    bp_end DATETIME,
    bp_status INT DEFAULT 0,
    bp_started_by TEXT COLLATE NOCASE,
    bp_destination TEXT COLLATE NOCASE,
    bp_purge_date DATETIME,
    bp_message MEMO COLLATE NOCASE,
    bp_total_files INT DEFAULT 0,
    bp_total_bytes BIGINT DEFAULT 0,
    bp_actual_bytes BIGINT DEFAULT 0,
    bp_job_name TEXT COLLATE NOCASE,
    bp_job_type INT DEFAULT 0,
    bp_backup_type INT DEFAULT 0,
    bp_files_processed INT DEFAULT 0,
    bp_files_skipped INT DEFAULT 0,
    bp_errors INT DEFAULT 0,
    bp_bytes_processed BIGINT DEFAULT 0,
    bp_compressed_bytes BIGINT DEFAULT 0,
    bp_parent_job_id INT DEFAULT 0,
    bp_parent_job_name TEXT COLLATE NOCASE,
    bp_parent_backup_path TEXT COLLATE NOCASE,
    bp_verified_files INT DEFAULT 0,
    bp_verification_failures INT DEFAULT 0,
    bp_verified_bytes BIGINT DEFAULT 0,
    bp_exchange_processed INT DEFAULT 0,
    bp_sql_processed INT DEFAULT 0,
    bp_destination_station_id INT DEFAULT 0,
    bp_encryption INT DEFAULT 0,
    bp_compression INT DEFAULT 0,
    bp_output_type INT DEFAULT 0,
    bp_password TEXT COLLATE NOCASE
);

CREATE TABLE receive_records (
    ro_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    ro_remote_station_id INT DEFAULT 0,
    ro_backup_record_id INT DEFAULT 0,
    ro_ip_address TEXT COLLATE NOCASE,
    ro_location TEXT COLLATE NOCASE,
    ro_start DATETIME,
    ro_end DATETIME,
    ro_status INT DEFAULT 0,
    ro_purged DATETIME,
    ro_job_id INT DEFAULT 0,
    ro_job_name TEXT COLLATE NOCASE,
    ro_message MEMO COLLATE NOCASE,
    ro_transfer_type INT DEFAULT 0,
    ro_total_files INT DEFAULT 0,
    ro_total_bytes BIGINT DEFAULT 0,
    ro_files_processed INT DEFAULT 0,
    ro_files_skipped INT DEFAULT 0,
    ro_errors INT DEFAULT 0,
    ro_bytes_processed BIGINT DEFAULT 0,
    ro_compressed_bytes BIGINT DEFAULT 0,
    ro_encryption INT DEFAULT 0,
    ro_compression INT DEFAULT 0,
    ro_output_type INT DEFAULT 0,
    ro_parent_backup_path TEXT COLLATE NOCASE
);

CREATE TABLE receive_jobs (
    rj_station_id_ck INT NOT NULL,
    rj_job_id_ck INT NOT NULL,
    rj_job_name TEXT COLLATE NOCASE,
    rj_purge_rule INT DEFAULT 0,
    rj_purge_value INT DEFAULT 0,
    rj_create_date DATETIME,
    rj_last_updated DATETIME,
    PRIMARY KEY (rj_station_id_ck, rj_job_id_ck)
);

CREATE TABLE remote_stations (
    rs_id_pk INT NOT NULL PRIMARY KEY,
    rs_name TEXT COLLATE NOCASE,
    rs_ip_address TEXT COLLATE NOCASE,
    rs_local_ip TEXT COLLATE NOCASE,
    rs_alternate_ip_address TEXT COLLATE NOCASE,
    rs_port INT DEFAULT 0,
    rs_allocated_space INT DEFAULT 0,
    rs_free_space INT DEFAULT 0,
    rs_create_date DATETIME,
    rs_last_updated DATETIME,
    rs_status INT DEFAULT 0,
    rs_license_type TEXT COLLATE NOCASE,
    rs_can_receive BIT DEFAULT 0,
    rs_monitored BIT DEFAULT 0,
    rs_receive_enabled BIT DEFAULT 0,
    rs_allow_remote_access BIT DEFAULT 0,
    rs_receive_path TEXT COLLATE NOCASE,
    rs_naming_convention TEXT COLLATE NOCASE,
    rs_purge_rule INT DEFAULT 0,
    rs_purge_value INT DEFAULT 0,
    rs_company_name TEXT COLLATE NOCASE,
    rs_company_fun_id TEXT COLLATE NOCASE
);

CREATE TABLE event_transmissions (
    et_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    et_ip_address TEXT COLLATE NOCASE,
    et_message_type INT DEFAULT 0,
    et_status INT DEFAULT 0,
    et_create_date DATETIME,
    et_confirm_date DATETIME,
    et_msg MEMO COLLATE NOCASE,
    et_attempts SMALLINT DEFAULT 0
);

CREATE TABLE restore_records (
    re_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    re_backup_id_fk INT DEFAULT 0,
    re_source TEXT COLLATE NOCASE,
    re_destination TEXT COLLATE NOCASE,
    re_start DATETIME,
    re_end DATETIME,
    re_status INT DEFAULT 0,
    re_message MEMO COLLATE NOCASE
);

CREATE TABLE restore_files (
    rf_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    rf_restore_id_fk INT DEFAULT 0,
    rf_source TEXT COLLATE NOCASE,
    rf_destination TEXT COLLATE NOCASE,
    rf_start DATETIME,
    rf_end DATETIME,
    rf_message TEXT COLLATE NOCASE,
    rf_status INT DEFAULT 0
);

CREATE TABLE restore_databases (
    rd_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    rd_restore_id_fk INT DEFAULT 0,
    rd_source_server TEXT COLLATE NOCASE,
    rd_source_database TEXT COLLATE NOCASE,
    rd_destination_server TEXT COLLATE NOCASE,
    rd_destination_database TEXT COLLATE NOCASE,
    rd_backup_file TEXT COLLATE NOCASE,
    rd_start DATETIME,
    rd_end DATETIME,
    rd_message TEXT COLLATE NOCASE,
    rd_status INT DEFAULT 0
);

CREATE TABLE file_record_versions (
    bv_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    bv_backup_id_fk INT DEFAULT 0,
    bv_source_path TEXT COLLATE NOCASE,
    bv_backup_date DATETIME,
    bv_last_modified_date DATETIME,
    bv_source_file_size BIGINT DEFAULT 0,
    bv_dest_file_size BIGINT DEFAULT 0,
    bv_message TEXT COLLATE NOCASE,
    bv_status INT DEFAULT 0,
    bv_file_id_fk INT DEFAULT 0
);

CREATE TABLE database_records (
    dr_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    dr_job_id_fk INT DEFAULT 0,
    dr_server_name TEXT COLLATE NOCASE,
    dr_database TEXT COLLATE NOCASE,
    dr_user_name TEXT COLLATE NOCASE,
    dr_password TEXT COLLATE NOCASE,
    dr_create_date DATETIME,
    dr_last_backup DATETIME,
    dr_authentication INT DEFAULT 0,
    dr_status INT DEFAULT 0
);

CREATE TABLE database_record_versions (
    dv_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    dv_database_id_fk INT DEFAULT 0,
    dv_backup_id_fk INT DEFAULT 0,
    dv_backup_date DATETIME,
    dv_source_file_size BIGINT DEFAULT 0,
    dv_dest_file_size BIGINT DEFAULT 0,
    dv_message TEXT COLLATE NOCASE,
    dv_destination TEXT COLLATE NOCASE,
    dv_status INT DEFAULT 0
);

CREATE TABLE exchange_records (
    er_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    er_job_id_fk INT DEFAULT 0,
    er_server_name TEXT COLLATE NOCASE,
    er_storage_group TEXT COLLATE NOCASE,
    er_create_date DATETIME,
    er_last_backup DATETIME,
    er_status INT DEFAULT 0
);

CREATE TABLE exchange_record_versions (
    xv_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    xv_exchange_id_fk INT DEFAULT 0,
    xv_backup_id_fk INT DEFAULT 0,
    xv_backup_date DATETIME,
    xv_file_size BIGINT DEFAULT 0,
    xv_message TEXT COLLATE NOCASE,
    xv_destination TEXT COLLATE NOCASE,
    xv_status INT DEFAULT 0
);

CREATE TABLE file_records (
    bf_id_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    bf_path TEXT COLLATE NOCASE,
    bf_type INT DEFAULT 0,
    bf_last_backup DATETIME
);

-- The saved query of the restore history: each restore with the name of the job whose backup it restored.
CREATE VIEW qry_restore_operations_display AS
SELECT restore_records.re_id_pk AS ID,
       backup_records.bp_job_name AS [Job Name],
       restore_records.re_source AS [Source],
       restore_records.re_destination AS Destination,
       restore_records.re_start AS [Start Time],
       restore_records.re_end AS [End Time],
       restore_records.re_status
FROM restore_records LEFT JOIN backup_records ON restore_records.re_backup_id_fk = backup_records.bp_id_pk;

-- The station as installed: unregistered and unlicensed, listening on port 9090, the central server at
-- 127.0.0.1:9091, buffers of 128 KB (send) and 256 KB (receive), a 30 second timeout, 72 hours before the
-- disconnect hold, 1 MB transfer chunks and a 1,024,000 byte file copy buffer.
INSERT INTO global_settings (gs_client_port, gs_station_id, gs_license_id, gs_license_type,
                             gs_server_ip, gs_server_port, gs_registration_state, gs_license_state, gs_license_expires,
                             gs_timeout, gs_disconnect_period, gs_send_buffer, gs_receive_buffer, gs_chunk_size,
                             gs_file_copy_buffer, gs_receive_state, gs_engine_status)
VALUES (9090, 0, 0, 0,
        '127.0.0.1', 9091, 0, 0, 0,
        30, 72, 131072, 262144, 1048576,
        1024000, 0, 0);
