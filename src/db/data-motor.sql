-- Motor catalogue, motor judgement formulas and their messages (English text).
--
-- Motors (t_motor_value.msv_cd), amplifier = m_amplifier_price.map_model = msv_amplifier1:
--   msv 1  LX1  20 W  1-phase 100 V  no brake          amp SDA05   models LX1A02NS, LX1A02NK
--   msv 2  LX1  50 W  1-phase 100 V  no brake          amp SDA05   models LX1A05NS, LX1A05NK
--   msv 3  LX1 100 W  1-phase 100 V  no brake          amp SDA10   models LX1A10NS, LX1A10NK
--   msv 4  LX2 200 W  1-phase 200 V  no brake          amp SDB20   models LX2B20NS, LX2B20NK
--   msv 5  LX2 400 W  1-phase 200 V  no brake          amp SDB40   models LX2B40NS, LX2B40NK
--   msv 6  LX2 400 W  1-phase 200 V  with brake        amp SDB40   models LX2B40BS, LX2B40BK
--   msv 7  LX2 750 W  3-phase 200 V  no brake          amp SDB75   models LX2B75NS, LX2B75NK
--   msv 8  MX1   1 kW 3-phase 200 V  no brake          amp SDB100  models MX1B1KNS, MX1B1KNK
--   msv 9  MX1G 200 W 1-phase 200 V  gear 1/5          amp SDB20   model  MX1GB20N05
--   msv 10 MX1G 200 W 1-phase 200 V  gear 1/10         amp SDB20   model  MX1GB20N10
-- Model suffix S = straight shaft without oil seal, K = key shaft with oil seal.
--
-- Units of the catalogue values and of what the judgement formulas expect from the carry values
-- and the torque list: inertia kg・cm2 (= 1e-4 kg・m2; JL, msv_s_rotorinertia, msv_gearinertia),
-- torque N・m, speed r/min (Frequency), time s, power W, energy J, voltage V, capacitance μF,
-- resistance Ω, backlash arcmin (msv_s_backlash; the motor element gets it /60 = degrees).
-- Stopping accuracy: P = positioning range in pulses, Resolution = pulses per motor revolution,
-- V = load travel per motor revolution (mm, or revolutions for a rolling load), B = backlash (mm / deg).
--
-- Judgement codes (adjudication/MotorResult): sub-judgements 0 OK (within the warning level),
-- 1 caution (above the warning level, within the rating), 2 NG (above the rating).
-- Overall Result: 3 OK, 4 motor NG, 5 external resistor needed (size from 3 x maxP),
-- 6 the catalogue resistor (msv_pureexternalresistor) is enough.
-- Inertia: ratio JL / rotor inertia up to msv_m_warninginertia is OK, up to 3 times it caution, above NG.

INSERT INTO m_motor_function (mmf_cd, mmf_name, mmf_feature, mmf_value, mmf_hide, mmf_order) VALUES
 (1, 'Low-inertia AC servo motors', 'Compact low-inertia motors for fast positioning of light loads (ball screws, belts, small tables).', 'SERVOLOW', 0, 1),
 (2, 'Medium-inertia AC servo motors', 'Motors with a larger rotor for heavy loads, and geared motors for high torque at low speed.', 'SERVOMID', 0, 2);

INSERT INTO t_motor_series (tms_cd, tms_mmf_cd, tms_name, tms_feature, tms_image, tms_option_image, tms_interface, tms_hide, tms_orderby) VALUES
 (1, 1, 'LX1 series', '20 W to 100 W for 100 V single-phase supply. Incremental encoder.', 'series1.jpg', 'series1_opt.jpg', 'Pulse train', 0, 1),
 (2, 1, 'LX2 series', '200 W to 750 W for 200 V supply. 17-bit absolute encoder; brake version available.', 'series2.jpg', 'series2_opt.jpg', 'Pulse train / analog', 0, 2),
 (3, 2, 'MX1 series', '1 kW medium-inertia motor for 200 V three-phase supply. 20-bit absolute encoder.', 'series3.jpg', 'series3_opt.jpg', 'Network (RS-485)', 0, 1),
 (4, 2, 'MX1G series', '200 W motor with planetary gear head (1/5 and 1/10).', 'series4.jpg', 'series4_opt.jpg', 'Pulse train / analog', 0, 2);

INSERT INTO m_option_connect_image (moc_cd, moc_value) VALUES (1, 'connect1.jpg'), (2, 'connect2.jpg');

INSERT INTO m_search_output (mso_cd, mso_name, mso_n_output, mso_orderby) VALUES
 (1, '20 W', 20, 1), (2, '50 W', 50, 2), (3, '100 W', 100, 3), (4, '200 W', 200, 4),
 (5, '400 W', 400, 5), (6, '750 W', 750, 6), (7, '1 kW', 1000, 7);
INSERT INTO m_search_phase (msp_cd, msp_name, msp_orderby) VALUES (1, 'Single-phase', 1), (2, 'Three-phase', 2);
INSERT INTO m_search_supply (mss_cd, mss_name, mss_n_supply, mss_orderby) VALUES (1, '100 V', 100, 1), (2, '200 V', 200, 2);
INSERT INTO m_search_encoder (mse_cd, mse_name, mse_range, mse_m_res, mse_orderby) VALUES
 (1, 'Incremental 2500 P/R', 10, 10000, 1),
 (2, 'Absolute 17 bit', 100, 131072, 2),
 (3, 'Absolute 20 bit', 1000, 1048576, 3);
INSERT INTO m_search_brake (msb_cd, msb_name, msb_n_brake, msb_value, msb_orderby) VALUES
 (1, 'With brake', 'B', 'B', 1), (2, 'Without brake', 'N', 'N', 2);
INSERT INTO m_search_motor_gear (msmg_cd, msmg_name, msmg_value, msmg_orderby) VALUES
 (1, 'With gear', 'G', 1), (2, 'Without gear', '-', 2);
INSERT INTO m_search_oil_seal (msos_cd, msos_name, msos_orderby) VALUES (1, 'Without oil seal', 1), (2, 'With oil seal', 2);
INSERT INTO m_search_motor_shaft (msms_cd, msms_name, msms_orderby) VALUES (1, 'Key way', 1), (2, 'Straight', 2);
INSERT INTO m_search_gear_type (msgt_cd, msgt_name, msgt_orderby) VALUES (1, '-', 2), (2, 'Planetary', 1);
INSERT INTO m_search_gear_rate (msgr_cd, msgr_name, msgr_value, msgr_hide, msgr_orderby) VALUES
 (1, '-', 1, 0, 3), (2, '1/5', 5, 0, 1), (3, '1/10', 10, 0, 2);
INSERT INTO m_search_gear_shaft (msgs_cd, msgs_name, msgs_orderby) VALUES (1, '-', 2), (2, 'Key way', 1);
INSERT INTO m_search_with_cable (mswc_cd, mswc_name, mswc_orderby) VALUES (1, 'Without cable', 1), (2, 'With cable', 2);

INSERT INTO m_amplifier_price (map_cd, map_model, map_model2, map_price, map_price2) VALUES
 (1, 'SDA05', NULL, 48000, NULL), (2, 'SDA10', NULL, 50000, NULL), (3, 'SDB20', NULL, 54000, NULL),
 (4, 'SDB40', NULL, 58000, NULL), (5, 'SDB75', NULL, 70000, NULL), (6, 'SDB100', NULL, 92000, NULL);

INSERT INTO t_motor_value (msv_cd, msv_tms_cd, msv_moc_cd, msv_mso_cd, msv_msp_cd, msv_mss_cd, msv_mse_cd, msv_msb_cd, msv_msmg_cd,
  msv_msgr_cd, msv_msgt_cd, msv_map_cd, msv_amplifier, msv_amplifier1, msv_amplifier2, msv_backlash,
  msv_s_rotorinertia, msv_m_warninginertia, msv_s_maxtorque, msv_s_ratedtorque, msv_s_stall_torque,
  msv_s_maxspeed, msv_s_minspeed, msv_s_ratedspeed, msv_m_tripsupply, msv_m_capacitor, msv_s_phaseresistance, msv_s_ratedcurrent,
  msv_m_allowabledischarge, msv_m_momentarydischarge, msv_m_warningallowabledischarge, msv_m_warningmomentarydischarge,
  msv_m_warningtorquedef, msv_m_warningtorquehigh, msv_m_warningtorquelow, msv_gearinertia, msv_geartorque, msv_m_geareta,
  msv_m_externalresistor, msv_m_externalresistorcapacity, msv_s_backlash, msv_pureexternalresistor, msv_mswc) VALUES
 (1, 1, 1, 1, 1, 1, 1, 2, 2, 1, 1, 1, 'SDA05 (100 V single-phase 50 W)', 'SDA05', '-', '-',
  0.012, 10, 0.19, 0.064, 0.064, 6000, 0, 3000, 200, 330, 9.5, 0.9, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 33, 30, 0, 'RGA30 (33 Ω 30 W)', 0),
 (2, 1, 1, 2, 1, 1, 1, 2, 2, 1, 1, 1, 'SDA05 (100 V single-phase 50 W)', 'SDA05', '-', '-',
  0.025, 10, 0.48, 0.16, 0.16, 6000, 0, 3000, 200, 330, 5.2, 1.1, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 33, 30, 0, 'RGA30 (33 Ω 30 W)', 0),
 (3, 1, 1, 3, 1, 1, 1, 2, 2, 1, 1, 2, 'SDA10 (100 V single-phase 100 W)', 'SDA10', '-', '-',
  0.051, 10, 0.95, 0.32, 0.32, 6000, 0, 3000, 200, 470, 2.1, 1.6, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 33, 30, 0, 'RGA30 (33 Ω 30 W)', 0),
 (4, 2, 1, 4, 1, 2, 2, 2, 2, 1, 1, 3, 'SDB20 (200 V single/three-phase 200 W)', 'SDB20', '-', '-',
  0.14, 15, 1.91, 0.64, 0.64, 6000, 0, 3000, 390, 470, 2.6, 1.5, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 100, 60, 0, 'RGB60 (100 Ω 60 W)', 0),
 (5, 2, 1, 5, 1, 2, 2, 2, 2, 1, 1, 4, 'SDB40 (200 V single/three-phase 400 W)', 'SDB40', '-', '-',
  0.26, 15, 3.82, 1.27, 1.27, 6000, 0, 3000, 390, 560, 1.2, 2.6, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 100, 60, 0, 'RGB60 (100 Ω 60 W)', 0),
 (6, 2, 1, 5, 1, 2, 2, 1, 2, 1, 1, 4, 'SDB40 (200 V single/three-phase 400 W)', 'SDB40', '-', '-',
  0.29, 15, 3.82, 1.27, 1.3, 6000, 0, 3000, 390, 560, 1.2, 2.6, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 100, 60, 0, 'RGB60 (100 Ω 60 W)', 0),
 (7, 2, 2, 6, 2, 2, 2, 2, 2, 1, 1, 5, 'SDB75 (200 V three-phase 750 W)', 'SDB75', '-', '-',
  0.87, 15, 7.16, 2.39, 2.39, 5000, 0, 3000, 390, 1000, 0.55, 4.0, 20, 3000, 0.8, 0.8, 0.8, 0.8, 0.8, 0, 0, 1, 50, 120, 0, 'RGC120 (50 Ω 120 W)', 0),
 (8, 3, 2, 7, 2, 2, 3, 2, 2, 1, 1, 6, 'SDB100 (200 V three-phase 1 kW)', 'SDB100', '-', '-',
  12.0, 20, 14.3, 4.77, 4.77, 3000, 0, 2000, 390, 1410, 0.44, 5.7, 40, 3800, 0.8, 0.8, 0.85, 0.85, 0.8, 0, 0, 1, 30, 120, 0, 'RGD120 (30 Ω 120 W)', 0),
 (9, 4, 1, 4, 1, 2, 2, 2, 1, 2, 2, 3, 'SDB20 (200 V single/three-phase 200 W)', 'SDB20', '-', '3 arcmin or less',
  0.14, 10, 1.91, 0.64, 0.64, 5000, 0, 3000, 390, 470, 2.6, 1.5, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0.07, 0.03, 0.85, 100, 60, 3, 'RGB60 (100 Ω 60 W)', 0),
 (10, 4, 1, 4, 1, 2, 2, 2, 1, 3, 2, 3, 'SDB20 (200 V single/three-phase 200 W)', 'SDB20', '-', '3 arcmin or less',
  0.14, 10, 1.91, 0.64, 0.64, 5000, 0, 3000, 390, 470, 2.6, 1.5, 0, 0, 0.8, 0.8, 0.8, 0.8, 0.8, 0.05, 0.03, 0.80, 100, 60, 3, 'RGB60 (100 Ω 60 W)', 0);

-- Extension codes per series: brake, gear, oil seal, motor shaft, gear type, gear rate, gear shaft.
INSERT INTO m_ext_code (mxc_cd, mxc_tms_cd, mxc_msb_cd, mxc_msmg_cd, mxc_msos_cd, mxc_msms_cd, mxc_msgt_cd, mxc_msgr_cd, mxc_msgs_cd) VALUES
 (1, 1, 2, 2, 1, 2, 1, 1, 1), (2, 1, 2, 2, 2, 1, 1, 1, 1),
 (3, 2, 2, 2, 1, 2, 1, 1, 1), (4, 2, 2, 2, 2, 1, 1, 1, 1),
 (5, 2, 1, 2, 1, 2, 1, 1, 1), (6, 2, 1, 2, 2, 1, 1, 1, 1),
 (7, 3, 2, 2, 1, 2, 1, 1, 1), (8, 3, 2, 2, 2, 1, 1, 1, 1),
 (9, 4, 2, 1, 2, 1, 2, 2, 2), (10, 4, 2, 1, 2, 1, 2, 3, 2);

INSERT INTO m_motor_price (mmp_cd, mmp_msv_cd, mmp_mxc_cd, mmp_model, mmp_price) VALUES
 (1, 1, 1, 'LX1A02NS', 32000), (2, 1, 2, 'LX1A02NK', 34000),
 (3, 2, 1, 'LX1A05NS', 34000), (4, 2, 2, 'LX1A05NK', 36000),
 (5, 3, 1, 'LX1A10NS', 36000), (6, 3, 2, 'LX1A10NK', 38000),
 (7, 4, 3, 'LX2B20NS', 42000), (8, 4, 4, 'LX2B20NK', 44000),
 (9, 5, 3, 'LX2B40NS', 48000), (10, 5, 4, 'LX2B40NK', 50000),
 (11, 6, 5, 'LX2B40BS', 61000), (12, 6, 6, 'LX2B40BK', 63000),
 (13, 7, 3, 'LX2B75NS', 66000), (14, 7, 4, 'LX2B75NK', 68000),
 (15, 8, 7, 'MX1B1KNS', 95000), (16, 8, 8, 'MX1B1KNK', 98000),
 (17, 9, 9, 'MX1GB20N05', 78000), (18, 10, 10, 'MX1GB20N10', 80000);

-- Judgement formulas (CalcDischarge.LoadFormula). The program runs each text as one script with
-- CRLF line breaks and turns every comma into a dot, so the texts hold no commas.
-- Names starting with z are local to a formula.
INSERT INTO m_drive_pattern (mdp_cd, mdp_class, mdp_value) VALUES
 (3001, 'MotorMinSpeedMin', 'MotorMinSpeedMin = Abs(TorqueMinFrequency)'),
 (3002, 'MotorMaxSpeedMax', 'MotorMaxSpeedMax = Abs(TorqueMaxFrequency)'),
 (3003, 'MotorRunningTorqueMaxPercent', replace('MotorRunningTorqueMaxPercent = 0
If MotorRatedTorque > 0 Then
MotorRunningTorqueMaxPercent = Abs(TorqueMaxRunning) / MotorRatedTorque * 100
End If', char(10), char(13) || char(10))),
 (3004, 'MotorEpigeneTorqueMaxPercent', replace('zBase = MotorRatedTorque
If MotorStallTorque > 0 Then
zBase = MotorStallTorque
End If
MotorEpigeneTorqueMaxPercent = 0
If zBase > 0 Then
MotorEpigeneTorqueMaxPercent = Abs(TorqueMaxEpigene) / zBase * 100
End If', char(10), char(13) || char(10))),
 (3005, 'MotorInertiaRatio', replace('MotorInertiaRatio = 0
If MotorRotorInertia > 0 Then
MotorInertiaRatio = JL / MotorRotorInertia
End If', char(10), char(13) || char(10))),
 (3006, 'MaxTorqueAdjudication', replace('zT = Abs(TorqueNecessityMaxTorque)
If Abs(TorqueNecessityMaxTorqueS) > zT Then
zT = Abs(TorqueNecessityMaxTorqueS)
End If
If zT <= MotorWarningTorqueHighMax Then
MaxTorqueAdjudication = 0
ElseIf zT <= MotorMaxTorque Then
MaxTorqueAdjudication = 1
Else
MaxTorqueAdjudication = 2
End If', char(10), char(13) || char(10))),
 (3007, 'EffectiveTorque', replace('zT = Abs(TorqueEffectiveTorque)
If zT <= MotorWarningTorqueDefEffective Then
EffectiveTorque = 0
ElseIf zT <= MotorRatedTorque Then
EffectiveTorque = 1
Else
EffectiveTorque = 2
End If', char(10), char(13) || char(10))),
 (3008, 'MinSpeed', replace('zN = Abs(TorqueMinFrequency)
MinSpeed = 0
If MotorMinSpeed > 0 And zN > 0 And zN < MotorMinSpeed Then
MinSpeed = 2
End If', char(10), char(13) || char(10))),
 (3009, 'MaxSpeed', replace('zN = Abs(TorqueMaxFrequency)
If zN <= MotorRatedSpeed Then
MaxSpeed = 0
ElseIf zN <= MotorMaxSpeed Then
MaxSpeed = 1
Else
MaxSpeed = 2
End If', char(10), char(13) || char(10))),
 (3010, 'RunningTorque', replace('zT = Abs(TorqueMaxRunning)
If zT <= MotorWarningTorqueLowEffective Then
RunningTorque = 0
ElseIf zT <= MotorRatedTorque Then
RunningTorque = 1
Else
RunningTorque = 2
End If', char(10), char(13) || char(10))),
 (3011, 'EpigeneTorque', replace('zBase = MotorRatedTorque
If MotorStallTorque > 0 Then
zBase = MotorStallTorque
End If
zLow = 1
If MotorRatedTorque > 0 Then
zLow = MotorWarningTorqueLowEffective / MotorRatedTorque
End If
zT = Abs(TorqueMaxEpigene)
If zT <= zBase * zLow Then
EpigeneTorque = 0
ElseIf zT <= zBase Then
EpigeneTorque = 1
Else
EpigeneTorque = 2
End If', char(10), char(13) || char(10))),
 (3012, 'Inertia', replace('zLim = MotorWarningInertia * MotorRotorInertia
If MotorWarningInertia <= 0 Then
Inertia = 0
ElseIf JL <= zLim Then
Inertia = 0
ElseIf JL <= 3 * zLim Then
Inertia = 1
Else
Inertia = 2
End If', char(10), char(13) || char(10))),
 (3013, 'RegenerationResistanceLoadRate', replace('If MotorAllowableDischarge > 0 Then
RegenerationResistanceLoadRate = maxP / MotorAllowableDischarge * 100
Else
RegenerationResistanceLoadRate = "-"
End If', char(10), char(13) || char(10))),
 (3014, 'Er', replace('zW = (PreFrequency + Frequency) / 2 * 2 * 3.14159265358979 / 60
Er = 0 - IntervalTorque * zW * TimeInterval
If Er < 0 Then
Er = 0
End If', char(10), char(13) || char(10))),
 (3015, 'Er_S', replace('zW = (PreFrequency + Frequency) / 2 * 2 * 3.14159265358979 / 60
Er_S = 0 - IntervalTorqueS * zW * TimeInterval
If Er_S < 0 Then
Er_S = 0
End If', char(10), char(13) || char(10))),
 (3016, 'Ec', replace('zVin = WorkingVoltage
If zVin <= 0 Then
zVin = MotorRatedSupply
End If
Ec = 0.5 * MotorCapacitor * 0.000001 * (MotorTripSupply * MotorTripSupply - 2 * zVin * zVin)
If Ec < 0 Then
Ec = 0
End If', char(10), char(13) || char(10))),
 (3017, 'Em', replace('zLoss = 0
If MotorRatedTorque > 0 And MotorRatedCurrent > 0 Then
zI = Abs(IntervalTorque) * MotorRatedCurrent / MotorRatedTorque
zLoss = 3 * zI * zI * MotorPhaseResistance * TimeInterval
End If
Em = Er - zLoss
If Em < 0 Then
Em = 0
End If', char(10), char(13) || char(10))),
 (3018, 'Em_S', replace('zLoss = 0
If MotorRatedTorque > 0 And MotorRatedCurrent > 0 Then
zI = Abs(IntervalTorqueS) * MotorRatedCurrent / MotorRatedTorque
zLoss = 3 * zI * zI * MotorPhaseResistance * TimeInterval
End If
Em_S = Er_S - zLoss
If Em_S < 0 Then
Em_S = 0
End If', char(10), char(13) || char(10))),
 (3019, 'Pn', replace('zTot = 0
For zi = 1 To Count
zTot = zTot + t(zi)
Next
zCap = 0
zSum = 0
zTime = 0
maxP = CDbl(0)
maxPm = CDbl(0)
For zi = 1 To Count
zE = Em(zi)
If Em_S(zi) > zE Then
zE = Em_S(zi)
End If
If zE <= 0 Or zi = 1 Then
zCap = Ec(zi)
End If
zAbs = zE
If zAbs > zCap Then
zAbs = zCap
End If
E(zi) = zE - zAbs
zCap = zCap - zAbs
zSum = zSum + E(zi)
zTime = zTime + t(zi)
Ct(zi) = zTime
P(zi) = 0
If zTot > 0 Then
P(zi) = zSum / zTot
End If
Pm(zi) = 0
If t(zi) > 0 Then
Pm(zi) = E(zi) / t(zi)
End If
If P(zi) > maxP Then
maxP = P(zi)
End If
If Pm(zi) > maxPm Then
maxPm = Pm(zi)
End If
Next', char(10), char(13) || char(10))),
 (3020, 'AllowableDischargeAdjudication', replace('If maxP <= MotorWarningAllowableDischarge Then
AllowableDischargeAdjudication = 0
ElseIf maxP <= MotorAllowableDischarge Then
AllowableDischargeAdjudication = 1
Else
AllowableDischargeAdjudication = 2
End If', char(10), char(13) || char(10))),
 (3021, 'WarningMomentaryDischargeAdjudication', replace('If maxPm <= MotorWarningMomentaryDischarge Then
WarningMomentaryDischargeAdjudication = 0
ElseIf maxPm <= MotorMomentaryDischarge Then
WarningMomentaryDischargeAdjudication = 1
Else
WarningMomentaryDischargeAdjudication = 2
End If', char(10), char(13) || char(10))),
 (3022, 'MotorAdjudication', replace('zNG = 0
zT = Abs(TorqueNecessityMaxTorque)
If Abs(TorqueNecessityMaxTorqueS) > zT Then
zT = Abs(TorqueNecessityMaxTorqueS)
End If
If zT > MotorMaxTorque Then
zNG = 1
End If
If Abs(TorqueEffectiveTorque) > MotorRatedTorque Then
zNG = 1
End If
If Abs(TorqueMaxRunning) > MotorRatedTorque Then
zNG = 1
End If
zBase = MotorRatedTorque
If MotorStallTorque > 0 Then
zBase = MotorStallTorque
End If
If Abs(TorqueMaxEpigene) > zBase Then
zNG = 1
End If
If Abs(TorqueMaxFrequency) > MotorMaxSpeed Then
zNG = 1
End If
If MotorMinSpeed > 0 And Abs(TorqueMinFrequency) > 0 And Abs(TorqueMinFrequency) < MotorMinSpeed Then
zNG = 1
End If
If MotorWarningInertia > 0 And JL > 3 * MotorWarningInertia * MotorRotorInertia Then
zNG = 1
End If
If zNG = 1 Then
Result = 4
ElseIf maxP <= MotorAllowableDischarge And maxPm <= MotorMomentaryDischarge Then
Result = 3
ElseIf 3 * maxP <= MotorExternalResistorCapacity Then
Result = 6
Else
Result = 5
End If', char(10), char(13) || char(10))),
 (3023, 'MotorNecessityMaxTorque', replace('MotorNecessityMaxTorque = Abs(TorqueNecessityMaxTorque)
If Abs(TorqueNecessityMaxTorqueS) > MotorNecessityMaxTorque Then
MotorNecessityMaxTorque = Abs(TorqueNecessityMaxTorqueS)
End If', char(10), char(13) || char(10))),
 (3024, 'MotorEffectiveTorque', 'MotorEffectiveTorque = Abs(TorqueEffectiveTorque)'),
 (3025, 'MotorEffectiveTorquePercent', replace('MotorEffectiveTorquePercent = 0
If MotorRatedTorque > 0 Then
MotorEffectiveTorquePercent = Abs(TorqueEffectiveTorque) / MotorRatedTorque * 100
End If', char(10), char(13) || char(10))),
 (3026, 'MotorMaxTorquePercent', replace('zT = Abs(TorqueNecessityMaxTorque)
If Abs(TorqueNecessityMaxTorqueS) > zT Then
zT = Abs(TorqueNecessityMaxTorqueS)
End If
MotorMaxTorquePercent = 0
If MotorMaxTorque > 0 Then
MotorMaxTorquePercent = zT / MotorMaxTorque * 100
End If', char(10), char(13) || char(10))),
 (3027, 'StraightStoppingAccuracy', replace('Ps = Abs(B)
If Resolution > 0 Then
Ps = Abs(P * V / Resolution) + Abs(B)
End If', char(10), char(13) || char(10))),
 (3028, 'RollingStoppingAccuracy', replace('Ps = Abs(B) * 360
If Resolution > 0 Then
Ps = Abs(P * 360 * V / Resolution) + Abs(B) * 360
End If', char(10), char(13) || char(10)));

-- Judgement texts, keyed by msg_symbol = code.
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (3000, 'adjudication', 'MotorResult', 'OK', '0'),
 (3001, 'adjudication', 'MotorResult', 'Caution', '1'),
 (3002, 'adjudication', 'MotorResult', 'NG', '2'),
 (3003, 'adjudication', 'MotorResult', 'OK', '3'),
 (3004, 'adjudication', 'MotorResult', 'NG', '4'),
 (3005, 'adjudication', 'MotorResult', 'OK (ext. R)', '5'),
 (3006, 'adjudication', 'MotorResult', 'OK (opt. R)', '6');

-- Motor choice tab.
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (3010, 'frame_choice_motor', 'LabelPhase', 'Phase', NULL),
 (3011, 'frame_choice_motor', 'LabelSupply', 'Supply voltage', NULL),
 (3012, 'frame_choice_motor', 'LabelBrake', 'Brake', NULL),
 (3013, 'frame_choice_motor', 'LabelEncoder', 'Encoder', NULL),
 (3014, 'frame_choice_motor', 'LabelGear', 'Gear', NULL),
 (3015, 'frame_choice_motor', 'LabelOilSeal', 'Oil seal', NULL),
 (3016, 'frame_choice_motor', 'LabelMotorShaft', 'Motor shaft', NULL),
 (3017, 'frame_choice_motor', 'LabelGearType', 'Gear type', NULL),
 (3018, 'frame_choice_motor', 'LabelGearRate', 'Reduction ratio', NULL),
 (3019, 'frame_choice_motor', 'LabelGearShaft', 'Gear shaft', NULL),
 (3020, 'frame_choice_motor', 'GroupBoxSearchInput', 'Operating conditions', NULL),
 (3021, 'frame_choice_motor', 'LabelInputSupply', 'Input voltage', NULL),
 (3022, 'frame_choice_motor', 'LabelInputSupplyVoltage', 'V', NULL),
 (3023, 'frame_choice_motor', 'LabelPositionRangePuls', '±', NULL),
 (3024, 'frame_choice_motor', 'LabelPositionRangePulse', 'pulse', NULL),
 (3025, 'frame_choice_motor', 'LabelStoppingAccuracymm', 'mm', NULL),
 (3026, 'frame_choice_motor', 'LabelStoppingAccuracyPuls', '±', NULL),
 (3027, 'frame_choice_motor', 'ButtonMotorCommit', 'Release commit', NULL),
 (3028, 'frame_choice_motor', 'LabelChoiceFunction', 'Motor type', NULL),
 (3029, 'frame_choice_motor', 'LabelChoiceSeries', 'Series', NULL),
 (3030, 'frame_choice_motor', 'GroupBoxSearchItem', 'Search conditions', NULL),
 (3031, 'frame_choice_motor', 'BtnAdjudication', 'Judge', NULL),
 (3032, 'frame_choice_motor', 'BtnAdjudication60', '60 %', NULL),
 (3033, 'frame_choice_motor', 'BtnAdjudication80', '80 %', NULL),
 (3034, 'frame_choice_motor', 'BtnAdjudication100', '100 %', NULL),
 (3035, 'frame_choice_motor', 'BtnAdjudicationAll', 'All', NULL),
 (3036, 'frame_choice_motor', 'BtnAdjudicationCustom', 'Custom...', NULL),
 (3037, 'frame_choice_motor', 'LabelCorrespond', 'Matching:', NULL),
 (3038, 'frame_choice_motor', 'LabelParts', 'motors', NULL),
 (3039, 'frame_choice_motor', 'LabelPositionRange', 'Positioning range', NULL),
 (3040, 'frame_choice_motor', 'LabelStoppingAccuracy', 'Stopping accuracy', NULL),
 (3041, 'frame_choice_motor', 'LabelTorqueAdjudicationLevel', 'Display level', NULL),
 (3042, 'frame_choice_motor', 'LabelStoppingAccuracyMeasureStraight', 'mm', NULL),
 (3043, 'frame_choice_motor', 'LabelStoppingAccuracyMeasureRolling', 'deg', NULL),
 (3044, 'frame_choice_motor', 'RegenerationResistanceLoadRate', '-', NULL);

-- Display-filter presets: torque limits in %, speeds in r/min, inertia as a ratio.
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (3100, 'frame_choice_motor', 'MaxTorque(60)', '60', NULL),
 (3101, 'frame_choice_motor', 'EffectiveTorque(60)', '60', NULL),
 (3102, 'frame_choice_motor', 'MinFrequency(60)', '0', NULL),
 (3103, 'frame_choice_motor', 'MaxFrequency(60)', '3000', NULL),
 (3104, 'frame_choice_motor', 'RunningTorque(60)', '60', NULL),
 (3105, 'frame_choice_motor', 'Inertia(60)', '10', NULL),
 (3106, 'frame_choice_motor', 'MaxTorque(80)', '80', NULL),
 (3107, 'frame_choice_motor', 'EffectiveTorque(80)', '80', NULL),
 (3108, 'frame_choice_motor', 'MinFrequency(80)', '0', NULL),
 (3109, 'frame_choice_motor', 'MaxFrequency(80)', '4000', NULL),
 (3110, 'frame_choice_motor', 'RunningTorque(80)', '80', NULL),
 (3111, 'frame_choice_motor', 'Inertia(80)', '20', NULL),
 (3112, 'frame_choice_motor', 'MaxTorque(100)', '100', NULL),
 (3113, 'frame_choice_motor', 'EffectiveTorque(100)', '100', NULL),
 (3114, 'frame_choice_motor', 'MinFrequency(100)', '0', NULL),
 (3115, 'frame_choice_motor', 'MaxFrequency(100)', '6000', NULL),
 (3116, 'frame_choice_motor', 'RunningTorque(100)', '100', NULL),
 (3117, 'frame_choice_motor', 'Inertia(100)', '30', NULL),
 (3118, 'frame_choice_motor', 'MaxTorque(Custom)', '100', NULL),
 (3119, 'frame_choice_motor', 'EffectiveTorque(Custom)', '100', NULL),
 (3120, 'frame_choice_motor', 'MinFrequency(Custom)', '0', NULL),
 (3121, 'frame_choice_motor', 'MaxFrequency(Custom)', '6000', NULL),
 (3122, 'frame_choice_motor', 'RunningTorque(Custom)', '100', NULL),
 (3123, 'frame_choice_motor', 'Inertia(Custom)', '30', NULL);

-- Motor grid: MotorGrid[i] = header (value) and unit (symbol); MotorGridWidth[i] = minimum width and width weight.
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (3130, 'frame_choice_motor', 'MotorGrid[0]', 'Motor', ''),
 (3131, 'frame_choice_motor', 'MotorGrid[1]', 'Amplifier', ''),
 (3132, 'frame_choice_motor', 'MotorGrid[2]', 'Output', ''),
 (3133, 'frame_choice_motor', 'MotorGrid[3]', 'Inertia ratio', 'times'),
 (3134, 'frame_choice_motor', 'MotorGrid[4]', 'Judge', ''),
 (3135, 'frame_choice_motor', 'MotorGrid[5]', 'Max speed', 'r/min'),
 (3136, 'frame_choice_motor', 'MotorGrid[6]', 'Judge', ''),
 (3137, 'frame_choice_motor', 'MotorGrid[7]', 'Eff. torque', '%'),
 (3138, 'frame_choice_motor', 'MotorGrid[8]', 'Judge', ''),
 (3139, 'frame_choice_motor', 'MotorGrid[9]', 'Run. torque', '%'),
 (3140, 'frame_choice_motor', 'MotorGrid[10]', 'Judge', ''),
 (3141, 'frame_choice_motor', 'MotorGrid[11]', 'Max torque', '%'),
 (3142, 'frame_choice_motor', 'MotorGrid[12]', 'Judge', ''),
 (3143, 'frame_choice_motor', 'MotorGrid[13]', 'Regen. load', '%'),
 (3144, 'frame_choice_motor', 'MotorGrid[14]', 'Result', ''),
 (3150, 'frame_choice_motor', 'MotorGridWidth[0]', '100', '3'),
 (3151, 'frame_choice_motor', 'MotorGridWidth[1]', '70', '2'),
 (3152, 'frame_choice_motor', 'MotorGridWidth[2]', '45', '1'),
 (3153, 'frame_choice_motor', 'MotorGridWidth[3]', '55', '1'),
 (3154, 'frame_choice_motor', 'MotorGridWidth[4]', '45', '1'),
 (3155, 'frame_choice_motor', 'MotorGridWidth[5]', '55', '1'),
 (3156, 'frame_choice_motor', 'MotorGridWidth[6]', '45', '1'),
 (3157, 'frame_choice_motor', 'MotorGridWidth[7]', '55', '1'),
 (3158, 'frame_choice_motor', 'MotorGridWidth[8]', '45', '1'),
 (3159, 'frame_choice_motor', 'MotorGridWidth[9]', '55', '1'),
 (3160, 'frame_choice_motor', 'MotorGridWidth[10]', '45', '1'),
 (3161, 'frame_choice_motor', 'MotorGridWidth[11]', '55', '1'),
 (3162, 'frame_choice_motor', 'MotorGridWidth[12]', '45', '1'),
 (3163, 'frame_choice_motor', 'MotorGridWidth[13]', '55', '1'),
 (3164, 'frame_choice_motor', 'MotorGridWidth[14]', '70', '2');

-- Custom display-condition dialog (rows read in msg_cd order).
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (3200, 'form_display_condition', 'FormTitle', 'Display condition', NULL),
 (3201, 'form_display_condition', 'GridDisplayCondition', 'Item', NULL),
 (3202, 'form_display_condition', 'GridDisplayCondition', 'Upper limit', NULL),
 (3203, 'form_display_condition', 'GridDisplayCondition', 'Max torque [%]', NULL),
 (3204, 'form_display_condition', 'GridDisplayCondition', 'Effective torque [%]', NULL),
 (3205, 'form_display_condition', 'GridDisplayCondition', 'Max speed [r/min]', NULL),
 (3206, 'form_display_condition', 'GridDisplayCondition', 'Running torque [%]', NULL),
 (3207, 'form_display_condition', 'GridDisplayCondition', 'Inertia ratio [times]', NULL),
 (3208, 'form_display_condition', 'GridDisplayCondition', '-', NULL),
 (3209, 'form_display_condition', 'GridDisplayCondition', '-', NULL),
 (3210, 'form_display_condition', 'GridDisplayCondition', 'Allowable moment [%]', NULL),
 (3211, 'form_display_condition', 'GridDisplayCondition', 'Min speed [r/min]', NULL);

-- Motor detail sheet (also read by the summary printout; each control once).
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (3300, 'form_motor_detail', 'FormTitle', 'Motor judgement details', NULL),
 (3301, 'form_motor_detail', 'BtnPrint', 'Print...', NULL),
 (3302, 'form_motor_detail', 'BtnCommit', 'Commit', NULL),
 (3303, 'form_motor_detail', 'BtnClose', 'Close', NULL),
 (3304, 'form_motor_detail', 'ChartSpeed.Title', 'Speed pattern', NULL),
 (3305, 'form_motor_detail', 'ChartTorque.Title', 'Torque pattern', NULL),
 (3306, 'form_motor_detail', 'ChartTorque.LeftAxis', 'Torque [N・m]', NULL),
 (3307, 'form_motor_detail', 'LabelSigmoidalCurve', 'Acceleration curve: ', NULL),
 (3308, 'form_motor_detail', 'LabelSigmoidalCurveValue', '  modulus ', NULL),
 (3309, 'form_motor_detail', 'LabelMotorSpecific', 'Motor specification', NULL),
 (3310, 'form_motor_detail', 'LabelMotorCalc', 'Judgement', NULL),
 (3311, 'form_motor_detail', 'LabelAttention', 'Notes', NULL),
 (3312, 'form_motor_detail', 'LabelDrivePattern', 'Drive pattern', NULL),
 (3313, 'form_motor_detail', 'MemoComment', 'OK: within the warning level. Caution: above the warning level but within the rating. NG: above the rating. The results are calculated values; confirm them on the actual machine.', NULL),
 (3320, 'form_motor_detail', 'GridMotorBase[1,0]', 'Specification', NULL),
 (3321, 'form_motor_detail', 'GridMotorBase[0,1]', 'Motor model', NULL),
 (3322, 'form_motor_detail', 'GridMotorBase[0,2]', 'Amplifier model', NULL),
 (3323, 'form_motor_detail', 'GridMotorBase[0,3]', 'Output', NULL),
 (3324, 'form_motor_detail', 'GridMotorBase[0,4]', 'Phase', NULL),
 (3325, 'form_motor_detail', 'GridMotorBase[0,5]', 'Supply voltage', NULL),
 (3326, 'form_motor_detail', 'GridMotorBase[0,6]', 'Encoder', NULL),
 (3327, 'form_motor_detail', 'GridMotorBase[0,7]', 'Brake', NULL),
 (3328, 'form_motor_detail', 'GridMotorBase[0,8]', 'Gear', NULL),
 (3329, 'form_motor_detail', 'GridMotorBase[0,9]', 'Reduction ratio', NULL),
 (3330, 'form_motor_detail', 'GridMotorBase[0,10]', 'Backlash', NULL),
 (3331, 'form_motor_detail', 'GridMotorBase[0,11]', 'Oil seal', NULL),
 (3332, 'form_motor_detail', 'GridMotorBase[0,12]', 'Motor shaft', NULL),
 (3333, 'form_motor_detail', 'GridMotorBase[0,13]', 'Interface', NULL),
 (3334, 'form_motor_detail', 'GridMotorBase[0,14]', 'Gear type', NULL),
 (3335, 'form_motor_detail', 'GridMotorBase[0,15]', '', NULL),
 (3336, 'form_motor_detail', 'GridMotorBaseColWidth[0]', '150', NULL),
 (3337, 'form_motor_detail', 'GridMotorBaseColWidth[1]', '215', NULL),
 (3340, 'form_motor_detail', 'GridMotorCalc[0,0]', 'Item', NULL),
 (3341, 'form_motor_detail', 'GridMotorCalc[1,0]', 'Rating', NULL),
 (3342, 'form_motor_detail', 'GridMotorCalc[2,0]', 'Unit', NULL),
 (3343, 'form_motor_detail', 'GridMotorCalc[3,0]', 'Warning', NULL),
 (3344, 'form_motor_detail', 'GridMotorCalc[4,0]', 'Unit', NULL),
 (3345, 'form_motor_detail', 'GridMotorCalc[5,0]', 'Required', NULL),
 (3346, 'form_motor_detail', 'GridMotorCalc[6,0]', 'Unit', NULL),
 (3347, 'form_motor_detail', 'GridMotorCalc[7,0]', 'Ratio', NULL),
 (3348, 'form_motor_detail', 'GridMotorCalc[8,0]', 'Unit', NULL),
 (3349, 'form_motor_detail', 'GridMotorCalc[9,0]', 'Judge', NULL),
 (3350, 'form_motor_detail', 'GridMotorCalc[0,1]', 'Inertia', NULL),
 (3351, 'form_motor_detail', 'GridMotorCalc[0,2]', 'Speed', NULL),
 (3352, 'form_motor_detail', 'GridMotorCalc[0,3]', 'Effective torque', NULL),
 (3353, 'form_motor_detail', 'GridMotorCalc[0,4]', 'Running torque', NULL),
 (3354, 'form_motor_detail', 'GridMotorCalc[0,5]', 'Max torque', NULL),
 (3355, 'form_motor_detail', 'GridMotorCalc[0,6]', 'Holding torque', NULL),
 (3356, 'form_motor_detail', 'GridMotorCalc[0,7]', 'Regeneration', NULL),
 (3357, 'form_motor_detail', 'GridMotorCalc[2,1]', 'kg・cm2', NULL),
 (3358, 'form_motor_detail', 'GridMotorCalc[2,2]', 'r/min', NULL),
 (3359, 'form_motor_detail', 'GridMotorCalc[2,3]', 'N・m', NULL),
 (3360, 'form_motor_detail', 'GridMotorCalc[2,4]', 'N・m', NULL),
 (3361, 'form_motor_detail', 'GridMotorCalc[2,5]', 'N・m', NULL),
 (3362, 'form_motor_detail', 'GridMotorCalc[2,6]', 'N・m', NULL),
 (3363, 'form_motor_detail', 'GridMotorCalc[2,7]', 'W', NULL),
 (3364, 'form_motor_detail', 'GridMotorCalc[4,1]', 'times', NULL),
 (3365, 'form_motor_detail', 'GridMotorCalc[4,2]', 'r/min', NULL),
 (3366, 'form_motor_detail', 'GridMotorCalc[4,3]', '%', NULL),
 (3367, 'form_motor_detail', 'GridMotorCalc[4,4]', '%', NULL),
 (3368, 'form_motor_detail', 'GridMotorCalc[4,5]', '%', NULL),
 (3369, 'form_motor_detail', 'GridMotorCalc[4,6]', '%', NULL),
 (3370, 'form_motor_detail', 'GridMotorCalc[4,7]', '%', NULL),
 (3371, 'form_motor_detail', 'GridMotorCalc[6,1]', 'kg・cm2', NULL),
 (3372, 'form_motor_detail', 'GridMotorCalc[6,2]', 'r/min', NULL),
 (3373, 'form_motor_detail', 'GridMotorCalc[6,3]', 'N・m', NULL),
 (3374, 'form_motor_detail', 'GridMotorCalc[6,4]', 'N・m', NULL),
 (3375, 'form_motor_detail', 'GridMotorCalc[6,5]', 'N・m', NULL),
 (3376, 'form_motor_detail', 'GridMotorCalc[6,6]', 'N・m', NULL),
 (3377, 'form_motor_detail', 'GridMotorCalc[6,7]', 'W', NULL),
 (3378, 'form_motor_detail', 'GridMotorCalc[8,1]', 'times', NULL),
 (3379, 'form_motor_detail', 'GridMotorCalc[8,2]', '%', NULL),
 (3380, 'form_motor_detail', 'GridMotorCalc[8,3]', '%', NULL),
 (3381, 'form_motor_detail', 'GridMotorCalc[8,4]', '%', NULL),
 (3382, 'form_motor_detail', 'GridMotorCalc[8,5]', '%', NULL),
 (3383, 'form_motor_detail', 'GridMotorCalc[8,6]', '%', NULL),
 (3384, 'form_motor_detail', 'GridMotorCalc[8,7]', '%', NULL),
 (3385, 'form_motor_detail', 'GridMotorCalc[7,7]', '-', NULL),
 (3386, 'form_motor_detail', 'GridMotorCalc[9,7]', 'See result', NULL),
 (3387, 'form_motor_detail', 'GridMotorCalc[3,1]_brushless', '-', NULL),
 (3390, 'form_motor_detail', 'GridMotorCalcColWidth[0]', '100', NULL),
 (3391, 'form_motor_detail', 'GridMotorCalcColWidth[1]', '62', NULL),
 (3392, 'form_motor_detail', 'GridMotorCalcColWidth[2]', '55', NULL),
 (3393, 'form_motor_detail', 'GridMotorCalcColWidth[3]', '58', NULL),
 (3394, 'form_motor_detail', 'GridMotorCalcColWidth[4]', '50', NULL),
 (3395, 'form_motor_detail', 'GridMotorCalcColWidth[5]', '62', NULL),
 (3396, 'form_motor_detail', 'GridMotorCalcColWidth[6]', '55', NULL),
 (3397, 'form_motor_detail', 'GridMotorCalcColWidth[7]', '58', NULL),
 (3398, 'form_motor_detail', 'GridMotorCalcColWidth[8]', '45', NULL),
 (3399, 'form_motor_detail', 'GridMotorCalcColWidth[9]', '60', NULL),
 (3400, 'form_motor_detail', 'GridMotorOpt[0,0]', 'Overall judgement', NULL),
 (3401, 'form_motor_detail', 'GridMotorOpt[0,1]', 'Stopping accuracy', NULL),
 (3402, 'form_motor_detail', 'GridMotorOpt[2,0]', ' Ω', NULL),
 (3403, 'form_motor_detail', 'GridMotorOpt[3,0]', ' W', NULL),
 (3404, 'form_motor_detail', 'GridMotorOpt[1,4](5)', 'External regenerative resistor needed (rating shown)', NULL),
 (3405, 'form_motor_detail', 'GridMotorOptColWidth[0]', '120', NULL),
 (3406, 'form_motor_detail', 'GridMotorOptColWidth[1]', '130', NULL),
 (3407, 'form_motor_detail', 'GridMotorOptColWidth[2]', '80', NULL),
 (3408, 'form_motor_detail', 'GridMotorOptColWidth[3]', '80', NULL),
 (3409, 'form_motor_detail', 'GridMotorOptColWidth[4]', '220', NULL),
 (3410, 'form_motor_detail', 'StraightStoppingAccuracyFormat', '±%s mm (positioning range ±%s pulse)', NULL),
 (3411, 'form_motor_detail', 'RollingStoppingAccuracyFormat', '±%s deg (positioning range ±%s pulse)', NULL);
