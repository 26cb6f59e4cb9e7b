-- Option tab (option search, option detail with prices, connection diagram) and CAD tab data.
-- Needs data-motor.sql (motors msv 1-10, their m_motor_price models and amplifiers). English texts.
-- Every motor gets: cable tab (3 m / 10 m cable set or connector kit; brake cable for msv 6), interface,
-- power supply (100 V parts for msv 1-3, 200 V parts otherwise, larger ones from 750 W: msv 7, 8),
-- communication (RS232C, RS485), manual, software and others; absolute encoders (msv 4-10) also get the
-- battery-box check box (on by default: encoder cable with battery box + battery on the battery tab).
-- Only the cables are pre-selected (quantity 1). No setter-cable or RJ45 rows: those tabs are read only
-- for brushless motors (s_config product_type 2), which the catalogue does not have.
-- s_message rows use msg_cd 4001-4499.

-- connector / combo entries (plain ids: no connector uses one of the special ids of the code)
INSERT INTO t_option_select_master (tosm_cd, tosm_name, tosm_alert, tosm_alert_color) VALUES
(1, 'Cable set', NULL, NULL),
(2, 'Connector kit', 'Connector kits need a crimping tool (not included).', 'blue'),
(3, 'No cable length', NULL, NULL), -- the length combo reads its entry's alert here by mocl_cd: mocl 3 "-"
(5, 'Battery box (absolute encoder)', 'The absolute encoder needs a backup battery.', 'red'),
(7, 'I/O connector kit', NULL, NULL),
(8, 'Terminal block', NULL, NULL),
(9, 'Printed manuals', NULL, NULL),
(10, 'Manual on CD-ROM', NULL, NULL),
(11, 'Setup software', NULL, NULL),
(12, 'RS232C (PC connection)', NULL, NULL),
(13, 'RS485 cable 0.5 m', NULL, NULL),
(14, 'RS485 cable 1 m', NULL, NULL),
(15, 'RS485 terminating plug', NULL, NULL);

-- option parts: movm_cd ascends in display order inside every option list
INSERT INTO m_option_value_master (movm_cd, movm_title, movm_name, movm_price, movm_message) VALUES
(101, 'Encoder cable', 'ELC-E03', 6000, 'Encoder cable 3 m'),
(102, 'Motor cable', 'ELC-MS03', 5000, 'Motor power cable 3 m (up to 400 W)'),
(103, 'Motor cable', 'ELC-ML03', 8000, 'Motor power cable 3 m (750 W and above)'),
(104, 'Brake cable', 'ELC-B03', 4000, 'Brake cable 3 m'),
(105, 'Encoder cable', 'ELC-E10', 12000, 'Encoder cable 10 m'),
(106, 'Motor cable', 'ELC-MS10', 10000, 'Motor power cable 10 m (up to 400 W)'),
(107, 'Motor cable', 'ELC-ML10', 16000, 'Motor power cable 10 m (750 W and above)'),
(108, 'Brake cable', 'ELC-B10', 7000, 'Brake cable 10 m'),
(109, 'Encoder connector kit', 'ELK-E', 3000, 'Connectors for a user-made encoder cable'),
(110, 'Motor connector kit', 'ELK-MS', 2500, 'Connectors for a user-made power cable (up to 400 W)'),
(111, 'Motor connector kit', 'ELK-ML', 4000, 'Connectors for a user-made power cable (750 W and above)'),
(112, 'Brake connector kit', 'ELK-B', 2000, 'Connectors for a user-made brake cable'),
(113, 'Encoder cable', 'ELC-EB03', 9000, 'Encoder cable 3 m with battery box'),
(114, 'Encoder cable', 'ELC-EB10', 15000, 'Encoder cable 10 m with battery box'),
(115, 'Encoder connector kit', 'ELK-EB', 4500, 'Encoder connectors with battery box'),
(121, 'Backup battery', 'ELB-36', 2000, 'Lithium battery 3.6 V for the absolute encoder'),
(131, 'I/O connector kit', 'ELK-IO50', 2500, '50-pin I/O connector kit'),
(132, 'Terminal block', 'ELT-IO50', 9000, 'Terminal block with 1 m I/O cable'),
(141, 'Power connector', 'ELK-P1', 1500, 'Spare amplifier power connector'),
(142, 'Power connector kit', 'ELK-P2', 3000, 'Amplifier power connector and motor-side connector'),
(143, 'Noise filter', 'ELF-1A10', 7000, 'Noise filter 1-phase 100 V'),
(144, 'Surge absorber', 'ELS-1', 2500, 'Surge absorber 100 V'),
(145, 'Regenerative resistor', 'ELR-1S', 4500, 'External regenerative resistor 100 V'),
(146, 'Noise filter', 'ELF-2A10', 8000, 'Noise filter 200 V'),
(147, 'Surge absorber', 'ELS-2', 3000, 'Surge absorber 200 V'),
(148, 'Regenerative resistor', 'ELR-2S', 6000, 'External regenerative resistor 200 V (up to 400 W)'),
(149, 'Regenerative resistor', 'ELR-2L', 9000, 'External regenerative resistor 200 V (750 W and above)'),
(150, 'DC reactor', 'ELD-2', 11000, 'DC reactor 200 V (750 W and above)'),
(151, 'RS232C cable', 'ELC-232-2', 4000, 'PC connection cable 2 m'),
(152, 'RS485 cable', 'ELC-485-05', 2000, 'Amplifier link cable 0.5 m'),
(153, 'RS485 cable', 'ELC-485-1', 2500, 'Amplifier link cable 1 m'),
(154, 'Terminating plug', 'ELK-485T', 1000, 'RS485 terminating plug'),
(161, 'Instruction manual', 'ELM-IM-EN', 3000, 'Instruction manual (English, printed)'),
(162, 'Technical reference', 'ELM-TR-EN', 5000, 'Technical reference (English, printed)'),
(163, 'Manual CD-ROM', 'ELM-CD', 2000, 'All manuals as PDF on CD-ROM'),
(171, 'Setup software', 'ELS-SW', 15000, 'Setup and monitoring software for PC'),
(172, 'USB cable', 'ELC-USB-2', 1500, 'USB cable 2 m for the setup software'),
(181, 'Mounting bracket', 'ELA-MB', 2000, 'Amplifier mounting bracket (front mounting)'),
(182, 'Cable clamp set', 'ELA-CC', 1000, 'Shield clamps for motor and encoder cables');
INSERT INTO m_option_cable_length (mocl_cd, mocl_name) VALUES
(1, '3 m'), (2, '10 m'), (3, '-');

-- cable tab: per motor 3 m and 10 m cable sets (tosm 1) and a connector kit (tosm 2, length mocl 3 "-")
INSERT INTO t_option_cable_cross (tocc_cd, tocc_msv_cd, tocc_mocl_cd, tocc_tosm_cd) VALUES
(1, 1, 1, 1), (2, 1, 2, 1), (3, 1, 3, 2), (4, 2, 1, 1), (5, 2, 2, 1), (6, 2, 3, 2),
(7, 3, 1, 1), (8, 3, 2, 1), (9, 3, 3, 2), (10, 4, 1, 1), (11, 4, 2, 1), (12, 4, 3, 2),
(13, 5, 1, 1), (14, 5, 2, 1), (15, 5, 3, 2), (16, 6, 1, 1), (17, 6, 2, 1), (18, 6, 3, 2),
(19, 7, 1, 1), (20, 7, 2, 1), (21, 7, 3, 2), (22, 8, 1, 1), (23, 8, 2, 1), (24, 8, 3, 2),
(25, 9, 1, 1), (26, 9, 2, 1), (27, 9, 3, 2), (28, 10, 1, 1), (29, 10, 2, 1), (30, 10, 3, 2);
INSERT INTO m_option_cable_value (mocv_cd, mocv_tocc_cd, mocv_movm_cd, mocv_default_check, mocv_disable) VALUES
(1, 1, 101, 1, 0), (2, 1, 102, 1, 0), (3, 2, 105, 1, 0), (4, 2, 106, 1, 0), (5, 3, 109, 1, 0), (6, 3, 110, 1, 0),
(7, 4, 101, 1, 0), (8, 4, 102, 1, 0), (9, 5, 105, 1, 0), (10, 5, 106, 1, 0), (11, 6, 109, 1, 0), (12, 6, 110, 1, 0),
(13, 7, 101, 1, 0), (14, 7, 102, 1, 0), (15, 8, 105, 1, 0), (16, 8, 106, 1, 0), (17, 9, 109, 1, 0), (18, 9, 110, 1, 0),
(19, 10, 101, 1, 0), (20, 10, 102, 1, 0), (21, 11, 105, 1, 0), (22, 11, 106, 1, 0), (23, 12, 109, 1, 0), (24, 12, 110, 1, 0),
(25, 13, 101, 1, 0), (26, 13, 102, 1, 0), (27, 14, 105, 1, 0), (28, 14, 106, 1, 0), (29, 15, 109, 1, 0), (30, 15, 110, 1, 0),
(31, 16, 101, 1, 0), (32, 16, 102, 1, 0), (33, 16, 104, 1, 0), (34, 17, 105, 1, 0), (35, 17, 106, 1, 0), (36, 17, 108, 1, 0),
(37, 18, 109, 1, 0), (38, 18, 110, 1, 0), (39, 18, 112, 1, 0), (40, 19, 101, 1, 0), (41, 19, 103, 1, 0), (42, 20, 105, 1, 0),
(43, 20, 107, 1, 0), (44, 21, 109, 1, 0), (45, 21, 111, 1, 0), (46, 22, 101, 1, 0), (47, 22, 103, 1, 0), (48, 23, 105, 1, 0),
(49, 23, 107, 1, 0), (50, 24, 109, 1, 0), (51, 24, 111, 1, 0), (52, 25, 101, 1, 0), (53, 25, 102, 1, 0), (54, 26, 105, 1, 0),
(55, 26, 106, 1, 0), (56, 27, 109, 1, 0), (57, 27, 110, 1, 0), (58, 28, 101, 1, 0), (59, 28, 102, 1, 0), (60, 29, 105, 1, 0),
(61, 29, 106, 1, 0), (62, 30, 109, 1, 0), (63, 30, 110, 1, 0);
-- the power connector box (power tab, first box) follows the cable choice
INSERT INTO m_option_cable_outtab_value (mocov_cd, mocov_tocc_cd, mocov_movm_cd, mocov_target_cd, mocov_default_check, mocov_disable) VALUES
(1, 1, 141, 'PanelPowerBox_GBox_0', 0, 0), (2, 2, 141, 'PanelPowerBox_GBox_0', 0, 0), (3, 3, 142, 'PanelPowerBox_GBox_0', 0, 0), (4, 4, 141, 'PanelPowerBox_GBox_0', 0, 0),
(5, 5, 141, 'PanelPowerBox_GBox_0', 0, 0), (6, 6, 142, 'PanelPowerBox_GBox_0', 0, 0), (7, 7, 141, 'PanelPowerBox_GBox_0', 0, 0), (8, 8, 141, 'PanelPowerBox_GBox_0', 0, 0),
(9, 9, 142, 'PanelPowerBox_GBox_0', 0, 0), (10, 10, 141, 'PanelPowerBox_GBox_0', 0, 0), (11, 11, 141, 'PanelPowerBox_GBox_0', 0, 0), (12, 12, 142, 'PanelPowerBox_GBox_0', 0, 0),
(13, 13, 141, 'PanelPowerBox_GBox_0', 0, 0), (14, 14, 141, 'PanelPowerBox_GBox_0', 0, 0), (15, 15, 142, 'PanelPowerBox_GBox_0', 0, 0), (16, 16, 141, 'PanelPowerBox_GBox_0', 0, 0),
(17, 17, 141, 'PanelPowerBox_GBox_0', 0, 0), (18, 18, 142, 'PanelPowerBox_GBox_0', 0, 0), (19, 19, 141, 'PanelPowerBox_GBox_0', 0, 0), (20, 20, 141, 'PanelPowerBox_GBox_0', 0, 0),
(21, 21, 142, 'PanelPowerBox_GBox_0', 0, 0), (22, 22, 141, 'PanelPowerBox_GBox_0', 0, 0), (23, 23, 141, 'PanelPowerBox_GBox_0', 0, 0), (24, 24, 142, 'PanelPowerBox_GBox_0', 0, 0),
(25, 25, 141, 'PanelPowerBox_GBox_0', 0, 0), (26, 26, 141, 'PanelPowerBox_GBox_0', 0, 0), (27, 27, 142, 'PanelPowerBox_GBox_0', 0, 0), (28, 28, 141, 'PanelPowerBox_GBox_0', 0, 0),
(29, 29, 141, 'PanelPowerBox_GBox_0', 0, 0), (30, 30, 142, 'PanelPowerBox_GBox_0', 0, 0);
-- battery-box check box: on and enabled for absolute encoders, disabled otherwise (tocxs_cd = tocc_cd)
INSERT INTO t_option_cable_exchange_select (tocxs_cd, tocxs_tocc_cd, tocxs_tosm_cd, tocxs_default_check, tocxs_disable) VALUES
(1, 1, 5, 0, 1), (2, 2, 5, 0, 1), (3, 3, 5, 0, 1), (4, 4, 5, 0, 1), (5, 5, 5, 0, 1), (6, 6, 5, 0, 1),
(7, 7, 5, 0, 1), (8, 8, 5, 0, 1), (9, 9, 5, 0, 1), (10, 10, 5, 1, 0), (11, 11, 5, 1, 0), (12, 12, 5, 1, 0),
(13, 13, 5, 1, 0), (14, 14, 5, 1, 0), (15, 15, 5, 1, 0), (16, 16, 5, 1, 0), (17, 17, 5, 1, 0), (18, 18, 5, 1, 0),
(19, 19, 5, 1, 0), (20, 20, 5, 1, 0), (21, 21, 5, 1, 0), (22, 22, 5, 1, 0), (23, 23, 5, 1, 0), (24, 24, 5, 1, 0),
(25, 25, 5, 1, 0), (26, 26, 5, 1, 0), (27, 27, 5, 1, 0), (28, 28, 5, 1, 0), (29, 29, 5, 1, 0), (30, 30, 5, 1, 0);
INSERT INTO m_option_cable_exchange_value (mocxv_cd, mocxv_toxs_cd, mocxv_movm_cd, mocxv_target_cd, mocxv_default_check, mocxv_disable) VALUES
(1, 10, 113, 'PanelCable_GBox_0', 1, 0), (2, 10, 121, 'PanelBattery_GBox_0', 1, 0), (3, 11, 114, 'PanelCable_GBox_0', 1, 0), (4, 11, 121, 'PanelBattery_GBox_0', 1, 0),
(5, 12, 115, 'PanelCable_GBox_0', 1, 0), (6, 12, 121, 'PanelBattery_GBox_0', 1, 0), (7, 13, 113, 'PanelCable_GBox_0', 1, 0), (8, 13, 121, 'PanelBattery_GBox_0', 1, 0),
(9, 14, 114, 'PanelCable_GBox_0', 1, 0), (10, 14, 121, 'PanelBattery_GBox_0', 1, 0), (11, 15, 115, 'PanelCable_GBox_0', 1, 0), (12, 15, 121, 'PanelBattery_GBox_0', 1, 0),
(13, 16, 113, 'PanelCable_GBox_0', 1, 0), (14, 16, 121, 'PanelBattery_GBox_0', 1, 0), (15, 17, 114, 'PanelCable_GBox_0', 1, 0), (16, 17, 121, 'PanelBattery_GBox_0', 1, 0),
(17, 18, 115, 'PanelCable_GBox_0', 1, 0), (18, 18, 121, 'PanelBattery_GBox_0', 1, 0), (19, 19, 113, 'PanelCable_GBox_0', 1, 0), (20, 19, 121, 'PanelBattery_GBox_0', 1, 0),
(21, 20, 114, 'PanelCable_GBox_0', 1, 0), (22, 20, 121, 'PanelBattery_GBox_0', 1, 0), (23, 21, 115, 'PanelCable_GBox_0', 1, 0), (24, 21, 121, 'PanelBattery_GBox_0', 1, 0),
(25, 22, 113, 'PanelCable_GBox_0', 1, 0), (26, 22, 121, 'PanelBattery_GBox_0', 1, 0), (27, 23, 114, 'PanelCable_GBox_0', 1, 0), (28, 23, 121, 'PanelBattery_GBox_0', 1, 0),
(29, 24, 115, 'PanelCable_GBox_0', 1, 0), (30, 24, 121, 'PanelBattery_GBox_0', 1, 0), (31, 25, 113, 'PanelCable_GBox_0', 1, 0), (32, 25, 121, 'PanelBattery_GBox_0', 1, 0),
(33, 26, 114, 'PanelCable_GBox_0', 1, 0), (34, 26, 121, 'PanelBattery_GBox_0', 1, 0), (35, 27, 115, 'PanelCable_GBox_0', 1, 0), (36, 27, 121, 'PanelBattery_GBox_0', 1, 0),
(37, 28, 113, 'PanelCable_GBox_0', 1, 0), (38, 28, 121, 'PanelBattery_GBox_0', 1, 0), (39, 29, 114, 'PanelCable_GBox_0', 1, 0), (40, 29, 121, 'PanelBattery_GBox_0', 1, 0),
(41, 30, 115, 'PanelCable_GBox_0', 1, 0), (42, 30, 121, 'PanelBattery_GBox_0', 1, 0);

-- option lists of the other tabs (battery only for absolute encoders; tosm 0 = no combo)
INSERT INTO t_option_battery_select (tobs_cd, tobs_msv_cd, tobs_tosm_cd) VALUES
(1, 4, 0), (2, 5, 0), (3, 6, 0), (4, 7, 0), (5, 8, 0), (6, 9, 0), (7, 10, 0);
INSERT INTO m_option_battery_value (mobv_cd, mobv_tobs_cd, mobv_movm_cd, mobv_default_check, mobv_disable) VALUES
(1, 1, 121, 0, 0), (2, 2, 121, 0, 0), (3, 3, 121, 0, 0), (4, 4, 121, 0, 0), (5, 5, 121, 0, 0), (6, 6, 121, 0, 0),
(7, 7, 121, 0, 0);
INSERT INTO t_option_power_select (tops_cd, tops_msv_cd, tops_tosm_cd) VALUES
(1, 1, 0), (2, 2, 0), (3, 3, 0), (4, 4, 0), (5, 5, 0), (6, 6, 0), (7, 7, 0), (8, 8, 0),
(9, 9, 0), (10, 10, 0);
INSERT INTO m_option_power_value (mopv_cd, mopv_tops_cd, mopv_movm_cd, mopv_default_check, mopv_disable) VALUES
(1, 1, 141, 0, 0), (2, 1, 143, 0, 0), (3, 1, 144, 0, 0), (4, 1, 145, 0, 0), (5, 2, 141, 0, 0), (6, 2, 143, 0, 0),
(7, 2, 144, 0, 0), (8, 2, 145, 0, 0), (9, 3, 141, 0, 0), (10, 3, 143, 0, 0), (11, 3, 144, 0, 0), (12, 3, 145, 0, 0),
(13, 4, 141, 0, 0), (14, 4, 146, 0, 0), (15, 4, 147, 0, 0), (16, 4, 148, 0, 0), (17, 5, 141, 0, 0), (18, 5, 146, 0, 0),
(19, 5, 147, 0, 0), (20, 5, 148, 0, 0), (21, 6, 141, 0, 0), (22, 6, 146, 0, 0), (23, 6, 147, 0, 0), (24, 6, 148, 0, 0),
(25, 7, 141, 0, 0), (26, 7, 146, 0, 0), (27, 7, 147, 0, 0), (28, 7, 149, 0, 0), (29, 7, 150, 0, 0), (30, 8, 141, 0, 0),
(31, 8, 146, 0, 0), (32, 8, 147, 0, 0), (33, 8, 149, 0, 0), (34, 8, 150, 0, 0), (35, 9, 141, 0, 0), (36, 9, 146, 0, 0),
(37, 9, 147, 0, 0), (38, 9, 148, 0, 0), (39, 10, 141, 0, 0), (40, 10, 146, 0, 0), (41, 10, 147, 0, 0), (42, 10, 148, 0, 0);
INSERT INTO t_option_etc_select (toes_cd, toes_msv_cd, toes_tosm_cd) VALUES
(1, 1, 0), (2, 2, 0), (3, 3, 0), (4, 4, 0), (5, 5, 0), (6, 6, 0), (7, 7, 0), (8, 8, 0),
(9, 9, 0), (10, 10, 0);
INSERT INTO m_option_etc_value (moev_cd, moev_toes_cd, moev_movm_cd, moev_default_check, moev_disable) VALUES
(1, 1, 181, 0, 0), (2, 1, 182, 0, 0), (3, 2, 181, 0, 0), (4, 2, 182, 0, 0), (5, 3, 181, 0, 0), (6, 3, 182, 0, 0),
(7, 4, 181, 0, 0), (8, 4, 182, 0, 0), (9, 5, 181, 0, 0), (10, 5, 182, 0, 0), (11, 6, 181, 0, 0), (12, 6, 182, 0, 0),
(13, 7, 181, 0, 0), (14, 7, 182, 0, 0), (15, 8, 181, 0, 0), (16, 8, 182, 0, 0), (17, 9, 181, 0, 0), (18, 9, 182, 0, 0),
(19, 10, 181, 0, 0), (20, 10, 182, 0, 0);
INSERT INTO t_option_interface_select (tois_cd, tois_msv_cd, tois_tosm_cd) VALUES
(1, 1, 7), (2, 1, 8), (3, 2, 7), (4, 2, 8), (5, 3, 7), (6, 3, 8), (7, 4, 7), (8, 4, 8),
(9, 5, 7), (10, 5, 8), (11, 6, 7), (12, 6, 8), (13, 7, 7), (14, 7, 8), (15, 8, 7), (16, 8, 8),
(17, 9, 7), (18, 9, 8), (19, 10, 7), (20, 10, 8);
INSERT INTO m_option_interface_value (moiv_cd, moiv_tois_cd, moiv_movm_cd, moiv_default_check, moiv_disable) VALUES
(1, 1, 131, 0, 0), (2, 2, 132, 0, 0), (3, 3, 131, 0, 0), (4, 4, 132, 0, 0), (5, 5, 131, 0, 0), (6, 6, 132, 0, 0),
(7, 7, 131, 0, 0), (8, 8, 132, 0, 0), (9, 9, 131, 0, 0), (10, 10, 132, 0, 0), (11, 11, 131, 0, 0), (12, 12, 132, 0, 0),
(13, 13, 131, 0, 0), (14, 14, 132, 0, 0), (15, 15, 131, 0, 0), (16, 16, 132, 0, 0), (17, 17, 131, 0, 0), (18, 18, 132, 0, 0),
(19, 19, 131, 0, 0), (20, 20, 132, 0, 0);
INSERT INTO t_option_manual_select (toms_cd, toms_msv_cd, toms_tosm_cd) VALUES
(1, 1, 9), (2, 1, 10), (3, 2, 9), (4, 2, 10), (5, 3, 9), (6, 3, 10), (7, 4, 9), (8, 4, 10),
(9, 5, 9), (10, 5, 10), (11, 6, 9), (12, 6, 10), (13, 7, 9), (14, 7, 10), (15, 8, 9), (16, 8, 10),
(17, 9, 9), (18, 9, 10), (19, 10, 9), (20, 10, 10);
INSERT INTO m_option_manual_value (momv_cd, momv_toms_cd, momv_movm_cd, momv_default_check, momv_disable) VALUES
(1, 1, 161, 0, 0), (2, 1, 162, 0, 0), (3, 2, 163, 0, 0), (4, 3, 161, 0, 0), (5, 3, 162, 0, 0), (6, 4, 163, 0, 0),
(7, 5, 161, 0, 0), (8, 5, 162, 0, 0), (9, 6, 163, 0, 0), (10, 7, 161, 0, 0), (11, 7, 162, 0, 0), (12, 8, 163, 0, 0),
(13, 9, 161, 0, 0), (14, 9, 162, 0, 0), (15, 10, 163, 0, 0), (16, 11, 161, 0, 0), (17, 11, 162, 0, 0), (18, 12, 163, 0, 0),
(19, 13, 161, 0, 0), (20, 13, 162, 0, 0), (21, 14, 163, 0, 0), (22, 15, 161, 0, 0), (23, 15, 162, 0, 0), (24, 16, 163, 0, 0),
(25, 17, 161, 0, 0), (26, 17, 162, 0, 0), (27, 18, 163, 0, 0), (28, 19, 161, 0, 0), (29, 19, 162, 0, 0), (30, 20, 163, 0, 0);
INSERT INTO t_option_software_select (toss_cd, toss_msv_cd, toss_tosm_cd) VALUES
(1, 1, 11), (2, 2, 11), (3, 3, 11), (4, 4, 11), (5, 5, 11), (6, 6, 11), (7, 7, 11), (8, 8, 11),
(9, 9, 11), (10, 10, 11);
INSERT INTO m_option_software_value (mosv_cd, mosv_toss_cd, mosv_movm_cd, mosv_default_check, mosv_disable) VALUES
(1, 1, 171, 0, 0), (2, 1, 172, 0, 0), (3, 2, 171, 0, 0), (4, 2, 172, 0, 0), (5, 3, 171, 0, 0), (6, 3, 172, 0, 0),
(7, 4, 171, 0, 0), (8, 4, 172, 0, 0), (9, 5, 171, 0, 0), (10, 5, 172, 0, 0), (11, 6, 171, 0, 0), (12, 6, 172, 0, 0),
(13, 7, 171, 0, 0), (14, 7, 172, 0, 0), (15, 8, 171, 0, 0), (16, 8, 172, 0, 0), (17, 9, 171, 0, 0), (18, 9, 172, 0, 0),
(19, 10, 171, 0, 0), (20, 10, 172, 0, 0);
INSERT INTO t_option_rs232c_select (to2s_cd, to2s_msv_cd, to2s_tosm_cd) VALUES
(1, 1, 12), (2, 2, 12), (3, 3, 12), (4, 4, 12), (5, 5, 12), (6, 6, 12), (7, 7, 12), (8, 8, 12),
(9, 9, 12), (10, 10, 12);
INSERT INTO m_option_rs232c_value (mo2v_cd, mo2v_to2s_cd, mo2v_movm_cd, mo2v_default_check, mo2v_disable) VALUES
(1, 1, 151, 0, 0), (2, 2, 151, 0, 0), (3, 3, 151, 0, 0), (4, 4, 151, 0, 0), (5, 5, 151, 0, 0), (6, 6, 151, 0, 0),
(7, 7, 151, 0, 0), (8, 8, 151, 0, 0), (9, 9, 151, 0, 0), (10, 10, 151, 0, 0);
-- one RS485 part per combo entry: the RS485 panel holds one box
INSERT INTO t_option_rs485_select (to4s_cd, to4s_msv_cd, to4s_tosm_cd) VALUES
(1, 1, 13), (2, 1, 14), (3, 1, 15), (4, 2, 13), (5, 2, 14), (6, 2, 15), (7, 3, 13), (8, 3, 14),
(9, 3, 15), (10, 4, 13), (11, 4, 14), (12, 4, 15), (13, 5, 13), (14, 5, 14), (15, 5, 15), (16, 6, 13),
(17, 6, 14), (18, 6, 15), (19, 7, 13), (20, 7, 14), (21, 7, 15), (22, 8, 13), (23, 8, 14), (24, 8, 15),
(25, 9, 13), (26, 9, 14), (27, 9, 15), (28, 10, 13), (29, 10, 14), (30, 10, 15);
INSERT INTO m_option_rs485_value (mo4v_cd, mo4v_to4s_cd, mo4v_movm_cd, mo4v_default_check, mo4v_disable) VALUES
(1, 1, 152, 0, 0), (2, 2, 153, 0, 0), (3, 3, 154, 0, 0), (4, 4, 152, 0, 0), (5, 5, 153, 0, 0), (6, 6, 154, 0, 0),
(7, 7, 152, 0, 0), (8, 8, 153, 0, 0), (9, 9, 154, 0, 0), (10, 10, 152, 0, 0), (11, 11, 153, 0, 0), (12, 12, 154, 0, 0),
(13, 13, 152, 0, 0), (14, 14, 153, 0, 0), (15, 15, 154, 0, 0), (16, 16, 152, 0, 0), (17, 17, 153, 0, 0), (18, 18, 154, 0, 0),
(19, 19, 152, 0, 0), (20, 20, 153, 0, 0), (21, 21, 154, 0, 0), (22, 22, 152, 0, 0), (23, 23, 153, 0, 0), (24, 24, 154, 0, 0),
(25, 25, 152, 0, 0), (26, 26, 153, 0, 0), (27, 27, 154, 0, 0), (28, 28, 152, 0, 0), (29, 29, 153, 0, 0), (30, 30, 154, 0, 0);

-- CAD page links: lina = m_motor_price.mmp_model (TMotor.Model) and m_amplifier_price.map_model (TMotor.Amplifier1)
INSERT INTO t_partcommunity_url (url_cd, lina, path1, mmf_cd, url) VALUES
(1, 'LX1A02NS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX1A02NS'),
(2, 'LX1A02NK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX1A02NK'),
(3, 'LX1A05NS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX1A05NS'),
(4, 'LX1A05NK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX1A05NK'),
(5, 'LX1A10NS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX1A10NS'),
(6, 'LX1A10NK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX1A10NK'),
(7, 'LX2B20NS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B20NS'),
(8, 'LX2B20NK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B20NK'),
(9, 'LX2B40NS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B40NS'),
(10, 'LX2B40NK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B40NK'),
(11, 'LX2B40BS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B40BS'),
(12, 'LX2B40BK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B40BK'),
(13, 'LX2B75NS', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B75NS'),
(14, 'LX2B75NK', 'ac_servo_motor', 1, 'https://cad.example.com/ac_servo_motor/1?lina=LX2B75NK'),
(15, 'MX1B1KNS', 'ac_servo_motor', 2, 'https://cad.example.com/ac_servo_motor/2?lina=MX1B1KNS'),
(16, 'MX1B1KNK', 'ac_servo_motor', 2, 'https://cad.example.com/ac_servo_motor/2?lina=MX1B1KNK'),
(17, 'MX1GB20N05', 'ac_servo_motor', 2, 'https://cad.example.com/ac_servo_motor/2?lina=MX1GB20N05'),
(18, 'MX1GB20N10', 'ac_servo_motor', 2, 'https://cad.example.com/ac_servo_motor/2?lina=MX1GB20N10'),
(19, 'SDA05', 'ac_servo_motor', 1, 'https://cad.example.com/amplifier?lina=SDA05'),
(20, 'SDA10', 'ac_servo_motor', 1, 'https://cad.example.com/amplifier?lina=SDA10'),
(21, 'SDB20', 'ac_servo_motor', 1, 'https://cad.example.com/amplifier?lina=SDB20'),
(22, 'SDB40', 'ac_servo_motor', 1, 'https://cad.example.com/amplifier?lina=SDB40'),
(23, 'SDB75', 'ac_servo_motor', 1, 'https://cad.example.com/amplifier?lina=SDB75'),
(24, 'SDB100', 'ac_servo_motor', 2, 'https://cad.example.com/amplifier?lina=SDB100');

-- captions and texts of the option and CAD tabs
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value) VALUES
(4001, 'frame_select_option_series', 'GroupBoxChoiceFunction', 'Motor function'),
(4002, 'frame_select_option_series', 'GroupBoxChoiceSeries', 'Motor series'),
(4003, 'frame_select_option_series', 'GroupBoxSearchItem', 'Search conditions'),
(4004, 'frame_select_option_series', 'LabelWithPowerCable', 'Power cable'),
(4005, 'frame_select_option_series', 'LabelMotorShaft', 'Motor shaft'),
(4006, 'frame_select_option_series', 'LabelEncoder', 'Encoder'),
(4007, 'frame_select_option_series', 'LabelOilSeal', 'Oil seal'),
(4008, 'frame_select_option_series', 'LabelBrake', 'Brake'),
(4009, 'frame_select_option_series', 'LabelGearShaft', 'Gear shaft'),
(4010, 'frame_select_option_series', 'LabelGear', 'Gear'),
(4011, 'frame_select_option_series', 'LabelGearRate', 'Reduction ratio'),
(4012, 'frame_select_option_series', 'LabelGearType', 'Gear type'),
(4013, 'frame_select_option_series', 'ButtonDirectInput', 'Enter part numbers'),
(4014, 'frame_select_option_series', 'ButtonSearchItem', 'Search by conditions'),
(4015, 'frame_select_option_series', 'LabelSupply', 'Supply voltage'),
(4016, 'frame_select_option_series', 'LabelPhase', 'Phase'),
(4017, 'frame_select_option_series', 'LabelOutput', 'Rated output'),
(4018, 'frame_select_option_series', 'GroupBoxMotorNumber', 'Part numbers'),
(4019, 'frame_select_option_series', 'LabelGearHeadPrice', 'Gear head price'),
(4020, 'frame_select_option_series', 'LabelAmpAlert', 'Several amplifiers fit: please choose one.'),
(4021, 'frame_select_option_series', 'LabelAmpNumber', 'Amplifier'),
(4022, 'frame_select_option_series', 'LabelAmpPrice', 'Amplifier price'),
(4023, 'frame_select_option_series', 'LabelGearHeadNumber', 'Gear head'),
(4024, 'frame_select_option_series', 'LabelMotorNumber', 'Motor'),
(4025, 'frame_select_option_series', 'LabelMotorPrice', 'Motor price'),
(4026, 'frame_select_option_series', 'ButtonClear', 'Clear'),
(4027, 'frame_select_option_series', 'ButtonSelectOption', 'Select options'),
(4028, 'frame_select_option_series', 'GroupBoxDirectInput', 'Part numbers'),
(4029, 'frame_select_option_series', 'LabelDIGearHeadPrice', 'Gear head price'),
(4030, 'frame_select_option_series', 'LabelDIGearHeadNumber', 'Gear head'),
(4031, 'frame_select_option_series', 'LabelDIAmpNumber', 'Amplifier'),
(4032, 'frame_select_option_series', 'LabelDIAmpPrice', 'Amplifier price'),
(4033, 'frame_select_option_series', 'LabelDIMotorNumber', 'Motor'),
(4034, 'frame_select_option_series', 'LabelDIMotorPrice', 'Motor price'),
(4035, 'frame_select_option_series', 'ButtonDISelectPrice', 'Show prices'),
(4036, 'frame_select_option_series', 'ButtonDIClear', 'Clear'),
(4037, 'frame_select_option_series', 'ButtonDISelectOption', 'Select options'),
(4038, 'frame_select_option_series', 'ClearOptionMessage', 'Clear the selected motor and the search conditions?'),
(4039, 'frame_select_option_series', 'DIMissingMotor', 'Please enter a motor part number.'),
(4040, 'frame_select_option_series', 'DIMissingAmp', 'Please enter an amplifier part number.'),
(4041, 'frame_select_option_series', 'DIMissingGearHead', 'Please enter a gear head part number.'),
(4042, 'frame_select_option_series', 'RadioGroupAmp[1]', '1-phase 100 V'),
(4043, 'frame_select_option_series', 'RadioGroupAmp[2]', '1-phase 200 V'),
(4044, 'frame_select_option_series', 'RadioGroupAmp[3]', '3-phase 200 V'),
(4101, 'frame_select_option_detail', 'GroupBoxMotorOutline', 'Selected motor'),
(4102, 'frame_select_option_detail', 'LabelGearHeadPrice', 'Gear head price'),
(4103, 'frame_select_option_detail', 'LabelGearHead', 'Gear head'),
(4104, 'frame_select_option_detail', 'LabelMotorFunction', 'Function'),
(4105, 'frame_select_option_detail', 'LabelMotorSeries', 'Series'),
(4106, 'frame_select_option_detail', 'LabelMotorNumber', 'Motor'),
(4107, 'frame_select_option_detail', 'LabelMotorPrice', 'Unit price'),
(4108, 'frame_select_option_detail', 'LabelMotorQty', 'Qty'),
(4109, 'frame_select_option_detail', 'LabelMotorSubTotal', 'Subtotal'),
(4110, 'frame_select_option_detail', 'LabelAmpNumber', 'Amplifier'),
(4111, 'frame_select_option_detail', 'LabelAmpPrice', 'Unit price'),
(4112, 'frame_select_option_detail', 'LabelAmpQty', 'Qty'),
(4113, 'frame_select_option_detail', 'LabelAmpSubTotal', 'Subtotal'),
(4114, 'frame_select_option_detail', 'ButtonConnectImage', 'Connection diagram'),
(4115, 'frame_select_option_detail', 'TabSheetCable', 'Cable'),
(4116, 'frame_select_option_detail', 'TabSheetInterface', 'Interface'),
(4117, 'frame_select_option_detail', 'TabSheetPowerBox', 'Power supply'),
(4118, 'frame_select_option_detail', 'TabSheetConectCable', 'Communication'),
(4119, 'frame_select_option_detail', 'TabSheetManual', 'Manual'),
(4120, 'frame_select_option_detail', 'TabSheetSoftware', 'Software'),
(4121, 'frame_select_option_detail', 'TabSheetSetter', 'Setter cable'),
(4122, 'frame_select_option_detail', 'TabSheetSetterB', 'Setter cable B'),
(4123, 'frame_select_option_detail', 'TabSheetBattery', 'Battery'),
(4124, 'frame_select_option_detail', 'TabSheetEtc', 'Others'),
(4125, 'frame_select_option_detail', 'TabSheetComment', 'Comment'),
(4126, 'frame_select_option_detail', 'LabelCableConector', 'Cable or connector'),
(4127, 'frame_select_option_detail', 'LabelCableLength', 'Cable length'),
(4128, 'frame_select_option_detail', 'LabelEncoderCableInc', 'Incremental encoder cable'),
(4129, 'frame_select_option_detail', 'LabelEncoderCableAbs', 'Absolute encoder cable'),
(4130, 'frame_select_option_detail', 'LabelSetterCableConector', 'Cable or connector'),
(4131, 'frame_select_option_detail', 'LabelSetterCableLength', 'Cable length'),
(4132, 'frame_select_option_detail', 'LabelSetterBCableConector', 'Cable or connector'),
(4133, 'frame_select_option_detail', 'LabelSetterBCableLength', 'Cable length'),
(4134, 'frame_select_option_detail', 'GroupBoxRS232C', 'RS232C cable'),
(4135, 'frame_select_option_detail', 'GroupBoxRS485', 'RS485 cable'),
(4136, 'frame_select_option_detail', 'GroupBoxRJ45', 'RJ45 cable'),
(4137, 'frame_select_option_detail', 'LabelPriceName', 'Part number'),
(4138, 'frame_select_option_detail', 'LabelPriceValue', 'Unit price'),
(4139, 'frame_select_option_detail', 'LabelPriceNumber', 'Qty'),
(4140, 'frame_select_option_detail', 'LabelPriceSubTotal', 'Subtotal'),
(4141, 'frame_select_option_detail', 'LabelComment', 'Comment (up to 9 lines)'),
(4142, 'frame_select_option_detail', 'LabelAllPrice', 'Total'),
(4143, 'frame_select_option_detail', 'LabelAlertAttention', 'Note'),
(4144, 'frame_select_option_detail', 'ButtonReturn', 'Return'),
(4145, 'frame_select_option_detail', 'ButtonClear', 'Clear'),
(4146, 'frame_select_option_detail', 'ButtonPrintOut', 'Print'),
(4147, 'frame_select_option_detail', 'ClearMessage', 'Reset all option selections to their defaults?'),
(4201, 'select_option_image', 'ButtonClose', 'Close'),
(4301, 'frame_select_power_parts', 'GroupBoxChoiceFunction', 'Motor function'),
(4302, 'frame_select_power_parts', 'GroupBoxChoiceSeries', 'Motor series'),
(4303, 'frame_select_power_parts', 'GroupBoxSearchItem', 'Search conditions'),
(4304, 'frame_select_power_parts', 'LabelGear', 'Gear'),
(4305, 'frame_select_power_parts', 'LabelGearShaft', 'Gear shaft'),
(4306, 'frame_select_power_parts', 'LabelGearRate', 'Reduction ratio'),
(4307, 'frame_select_power_parts', 'LabelGearType', 'Gear type'),
(4308, 'frame_select_power_parts', 'LabelMotorShaft', 'Motor shaft'),
(4309, 'frame_select_power_parts', 'LabelEncoder', 'Encoder'),
(4310, 'frame_select_power_parts', 'LabelOilSeal', 'Oil seal'),
(4311, 'frame_select_power_parts', 'LabelBrake', 'Brake'),
(4312, 'frame_select_power_parts', 'ButtonSearchItem', 'Search by conditions'),
(4313, 'frame_select_power_parts', 'ButtonDirectInput', 'Enter part numbers'),
(4314, 'frame_select_power_parts', 'LabelSupply', 'Supply voltage'),
(4315, 'frame_select_power_parts', 'LabelPhase', 'Phase'),
(4316, 'frame_select_power_parts', 'LabelOutput', 'Rated output'),
(4317, 'frame_select_power_parts', 'LabelWithPowerCable', 'Power cable'),
(4318, 'frame_select_power_parts', 'GroupBoxMotorNumber', 'Part numbers'),
(4319, 'frame_select_power_parts', 'LabelAmpNumber', 'Amplifier'),
(4320, 'frame_select_power_parts', 'LabelMotorNumber', 'Motor'),
(4321, 'frame_select_power_parts', 'ButtonClear', 'Clear'),
(4322, 'frame_select_power_parts', 'ButtonSelectOption', 'Show CAD data'),
(4323, 'frame_select_power_parts', 'GroupBoxDirectInput', 'Part numbers'),
(4324, 'frame_select_power_parts', 'LabelDIAmpNumber', 'Amplifier'),
(4325, 'frame_select_power_parts', 'LabelDIGearRate', 'Reduction ratio'),
(4326, 'frame_select_power_parts', 'LabelDIMotorNumber', 'Motor'),
(4327, 'frame_select_power_parts', 'ButtonDISelectPrice', 'Check part numbers'),
(4328, 'frame_select_power_parts', 'ButtonDIClear', 'Clear'),
(4329, 'frame_select_power_parts', 'ButtonDISelectOption', 'Show CAD data'),
(4330, 'frame_select_power_parts', 'ClearOptionMessage', 'Clear the selected motor and the search conditions?'),
(4331, 'frame_select_power_parts', 'DIMissingMotor', 'Please enter a motor part number.'),
(4401, 'form_powerparts', 'ButtonReturn', 'Return'),
(4402, 'form_powerparts', 'GroupBoxOutPutOption', 'Motor and amplifier'),
(4403, 'form_powerparts', 'LabelMotorNumber', 'Motor :'),
(4404, 'form_powerparts', 'LabelAmpNumber', 'Amplifier :'),
(4405, 'form_powerparts', 'ButtonPcomMotor', 'CAD data of the motor'),
(4406, 'form_powerparts', 'ButtonPcomAmp', 'CAD data of the amplifier'),
(4407, 'form_powerparts', 'LabelGearNumber', 'Gear head :'),
(4408, 'form_powerparts', 'LabelGearRate', 'Reduction ratio :');
