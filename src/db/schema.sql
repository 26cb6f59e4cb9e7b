-- Schema of the program's database (the three Renbebex3_1*.mdb files are SQLite files built from this
-- and data-*.sql). Flags are 0/1, ids INTEGER, real numbers DOUBLE (Mono.Data.Sqlite reads REAL as Single); text keys
-- compare without regard to case, as in Jet.
-- system
CREATE TABLE s_config (cfg_cd INTEGER PRIMARY KEY, cfg_class TEXT NOT NULL COLLATE NOCASE, cfg_name TEXT, cfg_value INTEGER NOT NULL DEFAULT 0 CHECK (typeof(cfg_value) = 'integer'));
CREATE TABLE s_message (msg_cd INTEGER PRIMARY KEY, msg_class TEXT NOT NULL COLLATE NOCASE, msg_control TEXT COLLATE NOCASE, msg_value TEXT, msg_symbol TEXT);
-- A control appears once in its class, except the controls whose rows are read as a list.
CREATE UNIQUE INDEX s_message_control ON s_message (msg_class, msg_control) WHERE msg_class <> 'adjudication'
  AND msg_control NOT LIKE '%Grid' AND msg_control NOT LIKE '%GridMeasure' AND msg_control NOT IN ('ComboBoxPattern', 'GridDisplayCondition', 'ComboBoxSelectPaperSize');
CREATE TABLE s_physicalconstant (cons_cd INTEGER PRIMARY KEY, cons_name TEXT NOT NULL UNIQUE, cons_value TEXT NOT NULL);
CREATE TABLE m_db_version (mdv_cd INTEGER PRIMARY KEY, mdv_value TEXT NOT NULL);
-- motor catalogue
CREATE TABLE m_motor_function (mmf_cd INTEGER PRIMARY KEY, mmf_name TEXT NOT NULL, mmf_feature TEXT NOT NULL, mmf_value TEXT NOT NULL, mmf_hide INTEGER NOT NULL DEFAULT 0, mmf_order INTEGER);
CREATE TABLE t_motor_series (tms_cd INTEGER PRIMARY KEY, tms_mmf_cd INTEGER NOT NULL REFERENCES m_motor_function(mmf_cd), tms_name TEXT NOT NULL, tms_feature TEXT NOT NULL, tms_image TEXT NOT NULL, tms_option_image TEXT NOT NULL, tms_interface TEXT NOT NULL, tms_hide INTEGER NOT NULL DEFAULT 0, tms_orderby INTEGER);
CREATE TABLE m_option_connect_image (moc_cd INTEGER PRIMARY KEY, moc_value TEXT NOT NULL);
CREATE TABLE m_search_output (mso_cd INTEGER PRIMARY KEY, mso_name TEXT NOT NULL, mso_n_output DOUBLE, mso_orderby INTEGER);
CREATE TABLE m_search_phase (msp_cd INTEGER PRIMARY KEY, msp_name TEXT NOT NULL, msp_orderby INTEGER);
CREATE TABLE m_search_supply (mss_cd INTEGER PRIMARY KEY, mss_name TEXT NOT NULL, mss_n_supply DOUBLE NOT NULL, mss_orderby INTEGER);
CREATE TABLE m_search_encoder (mse_cd INTEGER PRIMARY KEY, mse_name TEXT NOT NULL, mse_range DOUBLE NOT NULL, mse_m_res INTEGER NOT NULL, mse_orderby INTEGER);
CREATE TABLE m_search_brake (msb_cd INTEGER PRIMARY KEY, msb_name TEXT NOT NULL, msb_n_brake TEXT, msb_value TEXT NOT NULL, msb_orderby INTEGER);
CREATE TABLE m_search_motor_gear (msmg_cd INTEGER PRIMARY KEY, msmg_name TEXT NOT NULL, msmg_value TEXT NOT NULL, msmg_orderby INTEGER);
CREATE TABLE m_search_oil_seal (msos_cd INTEGER PRIMARY KEY, msos_name TEXT NOT NULL, msos_orderby INTEGER);
CREATE TABLE m_search_motor_shaft (msms_cd INTEGER PRIMARY KEY, msms_name TEXT NOT NULL, msms_orderby INTEGER);
CREATE TABLE m_search_gear_type (msgt_cd INTEGER PRIMARY KEY, msgt_name TEXT NOT NULL, msgt_orderby INTEGER);
CREATE TABLE m_search_gear_rate (msgr_cd INTEGER PRIMARY KEY, msgr_name TEXT NOT NULL, msgr_value DOUBLE NOT NULL, msgr_hide INTEGER NOT NULL DEFAULT 0, msgr_orderby INTEGER);
CREATE TABLE m_search_gear_shaft (msgs_cd INTEGER PRIMARY KEY, msgs_name TEXT NOT NULL, msgs_orderby INTEGER);
CREATE TABLE m_search_with_cable (mswc_cd INTEGER PRIMARY KEY, mswc_name TEXT NOT NULL, mswc_orderby INTEGER);
CREATE TABLE m_amplifier_price (map_cd INTEGER PRIMARY KEY, map_model TEXT NOT NULL COLLATE NOCASE, map_model2 TEXT COLLATE NOCASE, map_price INTEGER NOT NULL, map_price2 INTEGER);
CREATE TABLE t_motor_value (msv_cd INTEGER PRIMARY KEY, msv_tms_cd INTEGER NOT NULL REFERENCES t_motor_series(tms_cd),
  msv_moc_cd INTEGER NOT NULL REFERENCES m_option_connect_image(moc_cd), msv_mso_cd INTEGER NOT NULL REFERENCES m_search_output(mso_cd),
  msv_msp_cd INTEGER NOT NULL REFERENCES m_search_phase(msp_cd), msv_mss_cd INTEGER NOT NULL REFERENCES m_search_supply(mss_cd),
  msv_mse_cd INTEGER NOT NULL REFERENCES m_search_encoder(mse_cd), msv_msb_cd INTEGER NOT NULL REFERENCES m_search_brake(msb_cd),
  msv_msmg_cd INTEGER NOT NULL REFERENCES m_search_motor_gear(msmg_cd), msv_msgr_cd INTEGER REFERENCES m_search_gear_rate(msgr_cd),
  msv_msgt_cd INTEGER REFERENCES m_search_gear_type(msgt_cd), msv_map_cd INTEGER NOT NULL REFERENCES m_amplifier_price(map_cd),
  msv_amplifier TEXT NOT NULL, msv_amplifier1 TEXT NOT NULL DEFAULT '-', msv_amplifier2 TEXT NOT NULL DEFAULT '-', msv_backlash TEXT NOT NULL,
  msv_s_rotorinertia DOUBLE NOT NULL, msv_m_warninginertia DOUBLE, msv_s_maxtorque DOUBLE NOT NULL, msv_s_ratedtorque DOUBLE NOT NULL, msv_s_stall_torque DOUBLE,
  msv_s_maxspeed DOUBLE NOT NULL, msv_s_minspeed DOUBLE NOT NULL, msv_s_ratedspeed DOUBLE NOT NULL, msv_m_tripsupply DOUBLE NOT NULL, msv_m_capacitor DOUBLE NOT NULL,
  msv_s_phaseresistance DOUBLE NOT NULL, msv_s_ratedcurrent DOUBLE NOT NULL, msv_m_allowabledischarge DOUBLE NOT NULL, msv_m_momentarydischarge DOUBLE NOT NULL,
  msv_m_warningallowabledischarge DOUBLE NOT NULL, msv_m_warningmomentarydischarge DOUBLE NOT NULL, msv_m_warningtorquedef DOUBLE NOT NULL,
  msv_m_warningtorquehigh DOUBLE NOT NULL, msv_m_warningtorquelow DOUBLE NOT NULL, msv_gearinertia DOUBLE NOT NULL, msv_geartorque DOUBLE NOT NULL,
  msv_m_geareta DOUBLE NOT NULL, msv_m_externalresistor DOUBLE NOT NULL, msv_m_externalresistorcapacity DOUBLE NOT NULL, msv_s_backlash DOUBLE NOT NULL,
  msv_pureexternalresistor TEXT NOT NULL, msv_mswc INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_ext_code (mxc_cd INTEGER PRIMARY KEY, mxc_tms_cd INTEGER NOT NULL REFERENCES t_motor_series(tms_cd),
  mxc_msb_cd INTEGER NOT NULL REFERENCES m_search_brake(msb_cd), mxc_msmg_cd INTEGER NOT NULL REFERENCES m_search_motor_gear(msmg_cd),
  mxc_msos_cd INTEGER REFERENCES m_search_oil_seal(msos_cd), mxc_msms_cd INTEGER REFERENCES m_search_motor_shaft(msms_cd),
  mxc_msgt_cd INTEGER REFERENCES m_search_gear_type(msgt_cd), mxc_msgr_cd INTEGER REFERENCES m_search_gear_rate(msgr_cd),
  mxc_msgs_cd INTEGER REFERENCES m_search_gear_shaft(msgs_cd));
CREATE TABLE m_motor_price (mmp_cd INTEGER PRIMARY KEY, mmp_msv_cd INTEGER NOT NULL REFERENCES t_motor_value(msv_cd), mmp_mxc_cd INTEGER NOT NULL REFERENCES m_ext_code(mxc_cd), mmp_model TEXT NOT NULL COLLATE NOCASE, mmp_price INTEGER NOT NULL);
CREATE TABLE m_brushless (mbl_cd INTEGER PRIMARY KEY, mbl_motor_cd INTEGER NOT NULL REFERENCES t_motor_value(msv_cd), mbl_mso_cd INTEGER REFERENCES m_search_output(mso_cd),
  mbl_msmg_model TEXT COLLATE NOCASE, mbl_msmg_price INTEGER, mbl_msgr_cd TEXT, t1 DOUBLE, t2 DOUBLE, t4 DOUBLE, t5 DOUBLE, t8 DOUBLE, t9 DOUBLE, j1 DOUBLE, j3 DOUBLE, time1 DOUBLE, n1 DOUBLE, n2 DOUBLE, n4 DOUBLE, n5 DOUBLE, n7 DOUBLE);
CREATE TABLE t_ext_output_not (txon_cd INTEGER PRIMARY KEY, txon_mxc_cd INTEGER NOT NULL REFERENCES m_ext_code(mxc_cd), txon_mso_cd INTEGER NOT NULL REFERENCES m_search_output(mso_cd));
CREATE TABLE t_temporary_calc_value (msv_cd INTEGER, mxc_cd INTEGER, msv_model_all TEXT);
-- options
CREATE TABLE t_option_select_master (tosm_cd INTEGER PRIMARY KEY, tosm_name TEXT NOT NULL, tosm_alert TEXT, tosm_alert_color TEXT);
CREATE TABLE m_option_value_master (movm_cd INTEGER PRIMARY KEY, movm_title TEXT, movm_name TEXT, movm_price INTEGER, movm_message TEXT);
CREATE TABLE m_option_cable_length (mocl_cd INTEGER PRIMARY KEY, mocl_name TEXT NOT NULL);
CREATE TABLE t_option_cable_cross (tocc_cd INTEGER PRIMARY KEY, tocc_msv_cd INTEGER NOT NULL, tocc_mocl_cd INTEGER NOT NULL, tocc_tosm_cd INTEGER NOT NULL);
CREATE TABLE t_option_cable_cross_setter (tocc_cd INTEGER PRIMARY KEY, tocc_msv_cd INTEGER NOT NULL, tocc_mocl_cd INTEGER NOT NULL, tocc_tosm_cd INTEGER NOT NULL);
CREATE TABLE t_option_cable_cross_setterB (tocc_cd INTEGER PRIMARY KEY, tocc_msv_cd INTEGER NOT NULL, tocc_mocl_cd INTEGER NOT NULL, tocc_tosm_cd INTEGER NOT NULL);
CREATE TABLE m_option_cable_value (mocv_cd INTEGER PRIMARY KEY, mocv_tocc_cd INTEGER NOT NULL, mocv_movm_cd INTEGER NOT NULL, mocv_default_check INTEGER NOT NULL DEFAULT 0, mocv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE m_option_cable_value_setter (mocv_cd INTEGER PRIMARY KEY, mocv_tocc_cd INTEGER NOT NULL, mocv_movm_cd INTEGER NOT NULL, mocv_default_check INTEGER NOT NULL DEFAULT 0, mocv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE m_option_cable_value_setterB (mocv_cd INTEGER PRIMARY KEY, mocv_tocc_cd INTEGER NOT NULL, mocv_movm_cd INTEGER NOT NULL, mocv_default_check INTEGER NOT NULL DEFAULT 0, mocv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE m_option_cable_outtab_value (mocov_cd INTEGER PRIMARY KEY, mocov_tocc_cd INTEGER NOT NULL, mocov_movm_cd INTEGER NOT NULL, mocov_target_cd TEXT NOT NULL, mocov_default_check INTEGER NOT NULL DEFAULT 0, mocov_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_cable_exchange_select (tocxs_cd INTEGER PRIMARY KEY, tocxs_tocc_cd INTEGER NOT NULL, tocxs_tosm_cd INTEGER NOT NULL, tocxs_default_check INTEGER NOT NULL DEFAULT 0, tocxs_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE m_option_cable_exchange_value (mocxv_cd INTEGER PRIMARY KEY, mocxv_toxs_cd INTEGER NOT NULL, mocxv_movm_cd INTEGER NOT NULL, mocxv_target_cd TEXT NOT NULL, mocxv_default_check INTEGER NOT NULL DEFAULT 0, mocxv_disable INTEGER NOT NULL DEFAULT 0);
CREATE TABLE t_option_battery_select (tobs_cd INTEGER PRIMARY KEY, tobs_msv_cd INTEGER NOT NULL, tobs_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_battery_value (mobv_cd INTEGER PRIMARY KEY, mobv_tobs_cd INTEGER NOT NULL, mobv_movm_cd INTEGER NOT NULL, mobv_default_check INTEGER NOT NULL DEFAULT 0, mobv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_power_select (tops_cd INTEGER PRIMARY KEY, tops_msv_cd INTEGER NOT NULL, tops_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_power_value (mopv_cd INTEGER PRIMARY KEY, mopv_tops_cd INTEGER NOT NULL, mopv_movm_cd INTEGER NOT NULL, mopv_default_check INTEGER NOT NULL DEFAULT 0, mopv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_etc_select (toes_cd INTEGER PRIMARY KEY, toes_msv_cd INTEGER NOT NULL, toes_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_etc_value (moev_cd INTEGER PRIMARY KEY, moev_toes_cd INTEGER NOT NULL, moev_movm_cd INTEGER NOT NULL, moev_default_check INTEGER NOT NULL DEFAULT 0, moev_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_interface_select (tois_cd INTEGER PRIMARY KEY, tois_msv_cd INTEGER NOT NULL, tois_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_interface_value (moiv_cd INTEGER PRIMARY KEY, moiv_tois_cd INTEGER NOT NULL, moiv_movm_cd INTEGER NOT NULL, moiv_default_check INTEGER NOT NULL DEFAULT 0, moiv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_manual_select (toms_cd INTEGER PRIMARY KEY, toms_msv_cd INTEGER NOT NULL, toms_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_manual_value (momv_cd INTEGER PRIMARY KEY, momv_toms_cd INTEGER NOT NULL, momv_movm_cd INTEGER NOT NULL, momv_default_check INTEGER NOT NULL DEFAULT 0, momv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_software_select (toss_cd INTEGER PRIMARY KEY, toss_msv_cd INTEGER NOT NULL, toss_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_software_value (mosv_cd INTEGER PRIMARY KEY, mosv_toss_cd INTEGER NOT NULL, mosv_movm_cd INTEGER NOT NULL, mosv_default_check INTEGER NOT NULL DEFAULT 0, mosv_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_rs232c_select (to2s_cd INTEGER PRIMARY KEY, to2s_msv_cd INTEGER NOT NULL, to2s_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_rs232c_value (mo2v_cd INTEGER PRIMARY KEY, mo2v_to2s_cd INTEGER NOT NULL, mo2v_movm_cd INTEGER NOT NULL, mo2v_default_check INTEGER NOT NULL DEFAULT 0, mo2v_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_rs485_select (to4s_cd INTEGER PRIMARY KEY, to4s_msv_cd INTEGER NOT NULL, to4s_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_rs485_value (mo4v_cd INTEGER PRIMARY KEY, mo4v_to4s_cd INTEGER NOT NULL, mo4v_movm_cd INTEGER NOT NULL, mo4v_default_check INTEGER NOT NULL DEFAULT 0, mo4v_disable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE t_option_rj45_select (to4s_cd INTEGER PRIMARY KEY, to4s_msv_cd INTEGER NOT NULL, to4s_tosm_cd INTEGER NOT NULL DEFAULT 0);
CREATE TABLE m_option_rj45_value (mo4v_cd INTEGER PRIMARY KEY, mo4v_to4s_cd INTEGER NOT NULL, mo4v_movm_cd INTEGER NOT NULL, mo4v_default_check INTEGER NOT NULL DEFAULT 0, mo4v_disable INTEGER NOT NULL DEFAULT 1);
-- machine elements / units
CREATE TABLE m_machine_block (mmb_cd INTEGER PRIMARY KEY, mmb_name TEXT NOT NULL, mmb_docking_in INTEGER NOT NULL, mmb_docking_out INTEGER NOT NULL, mmb_image TEXT NOT NULL, mmb_note TEXT);
CREATE TABLE t_machine_element (tme_cd INTEGER PRIMARY KEY, tme_mmb_cd INTEGER NOT NULL, tme_name TEXT NOT NULL COLLATE NOCASE, tme_behavior INTEGER NOT NULL DEFAULT 0, tme_element_type INTEGER NOT NULL DEFAULT 0, tme_img_path TEXT, tme_selected_img_path TEXT, tme_draged_img_path TEXT, tme_note TEXT);
CREATE TABLE m_machine_calc_value (mcv_cd INTEGER PRIMARY KEY, mcv_tme_cd INTEGER NOT NULL REFERENCES t_machine_element(tme_cd), mcv_value TEXT);
CREATE TABLE m_machine_unit_class (muc_cd INTEGER PRIMARY KEY, muc_name TEXT NOT NULL, muc_default_muv_cd INTEGER NOT NULL, muc_mmc_cd INTEGER);
CREATE TABLE t_machine_unit_value (muv_cd INTEGER PRIMARY KEY, muv_muc_cd INTEGER NOT NULL REFERENCES m_machine_unit_class(muc_cd), muv_symbol TEXT NOT NULL);
CREATE TABLE m_machine_unit_exc (mue_cd INTEGER PRIMARY KEY, mue_from_muv_cd INTEGER NOT NULL, mue_to_muv_cd INTEGER NOT NULL, mue_exchange DOUBLE NOT NULL, UNIQUE (mue_from_muv_cd, mue_to_muv_cd));
CREATE TABLE t_machine_value (tmv_cd INTEGER PRIMARY KEY, tmv_name TEXT NOT NULL, tmv_symbol TEXT NOT NULL, tmv_start_value DOUBLE, tmv_max_value DOUBLE, tmv_muv_cd INTEGER, tmv_req_value INTEGER);
CREATE TABLE t_machine_value_cross (mvc_cd INTEGER PRIMARY KEY, mvc_tme_cd INTEGER NOT NULL, mvc_tmv_cd INTEGER NOT NULL);
CREATE TABLE m_tmp_calc (mtc_cd INTEGER PRIMARY KEY, mtc_tme_cd INTEGER NOT NULL, mtc_title TEXT, mtc_value TEXT, mtc_muv_cd INTEGER);
CREATE TABLE m_machine_material_class (mmc_cd INTEGER PRIMARY KEY, mmc_name TEXT);
CREATE TABLE m_machine_material (mmm_cd INTEGER PRIMARY KEY, mmm_mmc_cd INTEGER NOT NULL, mmm_name TEXT NOT NULL, mmm_value DOUBLE NOT NULL, mmm_muv_cd INTEGER NOT NULL);
CREATE TABLE m_drive_pattern (mdp_cd INTEGER PRIMARY KEY, mdp_class TEXT NOT NULL UNIQUE COLLATE NOCASE, mdp_value TEXT NOT NULL);
CREATE TABLE m_sigmoidal_curve (msc_cd INTEGER PRIMARY KEY, msc_drive_caption TEXT NOT NULL, msc_modulus DOUBLE NOT NULL, msc_motor_caption TEXT NOT NULL, msc_editable INTEGER NOT NULL, msc_adhibition INTEGER NOT NULL);
-- PARTcommunity / CAD
CREATE TABLE t_partcommunity_url (url_cd INTEGER PRIMARY KEY, lina TEXT NOT NULL COLLATE NOCASE, path1 TEXT, mmf_cd INTEGER, url TEXT NOT NULL);
CREATE TABLE t_part_data_manager_data_category (id INTEGER PRIMARY KEY, category TEXT, caption TEXT);
CREATE TABLE t_part_data_manager_file_type (id INTEGER PRIMARY KEY, caption TEXT, format TEXT, version TEXT, category INTEGER, ext TEXT);
CREATE TABLE t_part_data_manager_view_type (id INTEGER PRIMARY KEY, "view" TEXT, caption TEXT);
CREATE TABLE motors (number TEXT PRIMARY KEY, connector INTEGER);
