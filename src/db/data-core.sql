-- Start-up data: configuration, version, the main window's and the shared dialogs' texts (s_message msg_cd
-- 1-2999 and 6000-6999), physical constants, units and materials, the machine blocks and elements with their
-- inputs and formulas, the drive-pattern grid scripts, the interval-torque formulas and the acceleration curves.
--
-- Calculation units, shared by every formula that meets these values (the judgement formulas included):
--   time s; motor speed ("Frequency") r/min; inertia kg*cm^2; torque N*m; force N; mass kg; length mm.
-- Carry values an element hands towards the motor, each referred to the element's input side:
--   rotating input: JL load inertia, TF friction torque, TU extra starting torque, TH holding (gravity,
--                   external) torque, V load travel per revolution, B backlash as load travel;
--   straight input: WA moving mass, F friction force, U extra starting force, H holding force, V load travel
--                   per mm, A backlash as load travel.
--   The load end starts with V = 1, so at the motor V is the load travel per motor revolution: mm/rev when the
--   last element moves straight, rev/rev when it turns; B is in the same load units (mm or rev). Load speed in
--   the drive-pattern grids = Frequency * V (mm/min or r/min), positions are mm or deg.

-- configuration (every cfg_value numeric; text settings in cfg_name)
INSERT INTO s_config (cfg_cd, cfg_class, cfg_name, cfg_value) VALUES
 (1, 'product_type', NULL, 1),
 (2, 'debug_mode', NULL, 1),
 (3, 'user_define_factor', NULL, 1),
 (4, 'max_factor_count', NULL, 10),
 (5, 'font_charset', NULL, 0),
 (6, 'font_name', 'DejaVu Sans', 0),
 (7, 'true_application_version', '3.1.0.0', 0),
 (8, 'money_symbol', '$', 0),
 (9, 'price_visible', NULL, 1),
 (10, 'option_select_combobox_max', NULL, 5),
 (11, 'part_data_manager_path', 'parts', 0),
 (12, 'part_data_manager_exe_path', 'parts/viewer', 0),
 (13, 'part_data_manager_window_caption', 'Parts viewer', 0);

INSERT INTO m_db_version (mdv_cd, mdv_value) VALUES (1, '3.1.0.0');

-- main window
INSERT INTO s_message (msg_cd, msg_class, msg_control, msg_value, msg_symbol) VALUES
 (1, '1', 'TabPageChoiceFactor', 'Mechanism', NULL),
 (2, '1', 'TabPageInputPattren', 'Drive pattern', NULL),
 (3, '1', 'TabPageChoiceMotor', 'Motor choice', NULL),
 (4, '1', 'TabPageMotorSelect', 'Motor sizing', NULL),
 (5, '1', 'TabPageChoiceOption', 'Options', NULL),
 (6, '1', 'TabPagePowerParts', 'CAD data', NULL),
 (10, 'main_window', 'MenuFile', '&File', NULL),
 (11, 'main_window', 'MenuOption', '&Options', NULL),
 (12, 'main_window', 'ActionMenuFileCreate', '&New', NULL),
 (13, 'main_window', 'ActionMenuFileOpen', '&Open...', NULL),
 (14, 'main_window', 'ActionMenuFileSave', '&Save', NULL),
 (15, 'main_window', 'ActionMenuFileSaveAs', 'Save &as...', NULL),
 (16, 'main_window', 'ActionMenuFileExit', 'E&xit', NULL),
 (17, 'main_window', 'ActionMenuOptionMeasure', '&Units and precision...', NULL),
 (18, 'main_window', 'ActionMenuOptionCarryValue', 'Carry values', NULL),
 (19, 'main_window', 'ActionMenuOptionDrivePattern', 'Interval torques', NULL),
 (20, 'main_window', 'ActionMenuOptionCommitMotorValue', 'Chosen motor values', NULL),
 (21, 'main_window', 'ActionMenuOptionDefineUserFactor', 'User &elements...', NULL),
 (22, 'main_window', 'ActionMenuChangeDirectory', '&Folders...', NULL),
 (23, 'main_window', 'MenuOptionLanguage', '&Language', NULL),
 (24, 'main_window', 'ActionLanguageEnglish', 'English', NULL),
 (25, 'main_window', 'ActionLanguageJapanese', 'Japanese', NULL),
 (26, 'main_window', 'ActionLanguageChinese', 'Chinese', NULL),
 (27, 'main_window', 'MenuHelp', '&Help', NULL),
 (28, 'main_window', 'ActionMenuHelpHelp', '&Help', 'help/help.html'),
 (29, 'main_window', 'ActionMenuHelpCatalog', '&Catalog', 'help/catalog.html'),
 (30, 'main_window', 'ActionMenuHelpManual', '&Manual', 'help/manual.html'),
 (31, 'main_window', 'BtnMenuFileCreate.Hint', 'New project', NULL),
 (32, 'main_window', 'BtnMenuFileOpen.Hint', 'Open a project', NULL),
 (33, 'main_window', 'BtnMenuFileSave.Hint', 'Save the project', NULL),
 (34, 'main_window', 'LabelMotorCommitState', 'Motor chosen', NULL),
 (35, 'main_window', 'SaveDialogXml', 'Project file (*.pmb)|*.pmb|All files (*.*)|*.*', NULL),
 (36, 'main_window', 'SaveDialogXml.DefaultExt', 'pmb', NULL),
 (37, 'main_window', 'OpenDialogXml.DefaultExt', 'pmb', NULL),
 (38, 'main_window', 'FormCloseFileSave', 'Save the project before closing?', NULL),
 (39, 'main_window', 'BaseCaptionFormat', '%s %s (data %s)', NULL),
 (40, 'main_window', 'FileCaptionFormat', '%s %s (data %s) - %%s', NULL),
 (41, 'main_window', 'DirUserFactorExt', '.xml', NULL),
 (42, 'main_window', 'SaveMessage', 'The program restarts in the new language. Continue?', NULL),
 (50, 'main_window', 'MdbVersion_Application_1', 'The database does not belong to this program version (major version differs).', NULL),
 (51, 'main_window', 'MdbVersion_Application_2', 'The database does not belong to this program version (minor version differs).', NULL),
 (52, 'main_window', 'MdbVersion_Application_3', 'The database was made for another revision of this program. Use it anyway?', NULL),
 (53, 'main_window', 'ConfigFile_Application_1', 'The project file was saved by an incompatible program version (major version differs).', NULL),
 (54, 'main_window', 'ConfigFile_Application_2', 'The project file was saved by an incompatible program version (minor version differs).', NULL),
 (55, 'main_window', 'ConfigFile_Application_3', 'The project file was saved by another revision of this program. Open it anyway?', NULL),
 (56, 'main_window', 'ConfigFile_Mdb_1', 'The project file was saved with an incompatible database (major version differs).', NULL),
 (57, 'main_window', 'ConfigFile_Mdb_2', 'The project file was saved with an incompatible database (minor version differs).', NULL),
 (58, 'main_window', 'ConfigFile_Mdb_3', 'The project file was saved with another revision of the database. Open it anyway?', NULL),
 (59, 'main_window', 'UserFactorFile_Application_1', 'User element "%s" was saved by an incompatible program version (major version differs).', NULL),
 (60, 'main_window', 'UserFactorFile_Application_2', 'User element "%s" was saved by an incompatible program version (minor version differs).', NULL),
 (61, 'main_window', 'UserFactorFile_Application_3', 'User element "%s" was saved by another revision of this program. Load it anyway?', NULL),
 (62, 'main_window', 'UserFactorFile_Mdb_1', 'User element "%s" was saved with an incompatible database (major version differs).', NULL),
 (63, 'main_window', 'UserFactorFile_Mdb_2', 'User element "%s" was saved with an incompatible database (minor version differs).', NULL),
 (64, 'main_window', 'UserFactorFile_Mdb_3', 'User element "%s" was saved with another revision of the database. Load it anyway?', NULL),
 (100, 'message_dialog', 'mtConfirmation', 'Confirmation', NULL),
 (101, 'message_dialog', 'mtInformation', 'Information', NULL),
 (102, 'message_dialog', 'mtError', 'Error', NULL),
 (103, 'message_dialog', 'mtWarning', 'Warning', NULL),
 (104, 'message_dialog', 'mbLoading', 'Loading the project...', NULL),
 (120, 'input_data', 'ExternalForceCaption', 'External force acts', NULL),
 (121, 'input_data', 'ExternalForceWhole', 'Through the whole pattern', NULL),
 (122, 'input_data', 'ExternalForcePart', 'In marked intervals', NULL),
 (123, 'input_data', 'MemoCaption', 'Memo', NULL),
 (140, 'error', 'ErrorMotorNumber', 'No motor has this model number.', NULL),
 (141, 'error', 'ErrorAmpNumber', 'No amplifier has this model number.', NULL),
 (142, 'error', 'ErrorGearHeadNumber', 'No gear head has this model number.', NULL),
 (143, 'error', 'ErrorAssortmentMotorAndAmp', 'This motor and amplifier do not go together.', NULL),
 (144, 'error', 'ErrorAmp200', 'The amplifier needs a 200 V supply.', NULL),
 (145, 'error', 'ErrorAmp100', 'The amplifier needs a 100 V supply.', NULL),
 (146, 'error', 'ErrorAmpThree200Only', 'The amplifier needs a three-phase 200 V supply.', NULL),
 (147, 'error', 'ErrorAmpOne200Only', 'The amplifier needs a single-phase supply.', NULL),
 (148, 'error', 'NotAttachable', 'This element cannot be attached here.', NULL),
 (149, 'error', 'NotRemoveBecauseNotAttachable', 'This element cannot be removed: the elements before and after it do not fit together.', NULL),
 (150, 'error', 'NotInputAcceleration', 'Enter an acceleration time.', NULL),
 (151, 'error', 'NotInputDeceleration', 'Enter a deceleration time.', NULL),
 (152, 'error', 'NotInputDrivePattern', 'Enter a drive pattern first.', NULL),
 (153, 'error', 'NotInputItem', 'Enter every required value of "%s".', NULL),
 (154, 'error', 'NotInputVoltate', 'Enter the supply voltage.', NULL),
 (155, 'error', 'IllegalTimeInterval', 'The time interval is shorter than acceleration and deceleration together.', NULL),
 (156, 'error', 'IllegalUnderSuspension', 'A stop interval cannot have acceleration or deceleration.', NULL),
 (157, 'error', 'InputMinusNumber', 'Times cannot be negative.', NULL),
 (158, 'error', 'NotInsertExternalForceFactor', 'No more external-force elements can be added.', NULL),
 (159, 'error', 'NotInsertFactor', 'No more elements can be added.', NULL),
 (160, 'error', 'IllegalNumber', 'Enter a number.', NULL),
 (161, 'error', 'NotFoundFactor', 'The element was not found.', NULL),
 (162, 'error', 'NotInsertPartExternalForceFactor', 'At most two external forces can act in marked intervals.', NULL),
 (163, 'error', 'NotConvertDrivePattern', 'The pattern cannot be converted. Switch and start an empty pattern?', NULL),
 (164, 'error', 'IllegalSigmoidalCurveModulus', 'The peak factor must be a number.', NULL),
 (165, 'error', 'NotFoundMotorInPartDataManager', 'No CAD data for this motor.', NULL),
 (166, 'error', 'ErrorLoadFromXml', 'The project file could not be read.', NULL),
 (200, 'frame_choice_factor', 'LabelChiceBlock', 'Elements', NULL),
 (201, 'frame_choice_factor', 'LabelChiceFactor', 'Mechanism (motor first)', NULL),
 (202, 'frame_choice_factor', 'PopupMenuChoicedGridOnDelete', 'Delete', NULL),
 (203, 'frame_choice_factor', 'PopupMenuChoicedGridOnCut', 'Cut', NULL),
 (204, 'frame_choice_factor', 'PopupMenuChoicedGridOnCopy', 'Copy', NULL),
 (205, 'frame_choice_factor', 'PopupMenuChoicedGridOnPaste', 'Paste', NULL),
 (206, 'frame_choice_factor', 'PopertyGrid', 'Item', NULL),
 (207, 'frame_choice_factor', 'PopertyGrid', 'Value', NULL),
 (208, 'frame_choice_factor', 'PopertyGrid', 'Unit', NULL),
 (250, 'frame_input_pattern', 'LabelDrivePattern', 'Pattern', NULL),
 (251, 'frame_input_pattern', 'LabelSigmoidalCurve', 'Acceleration curve', NULL),
 (252, 'frame_input_pattern', 'LabelModulus', 'Peak factor', NULL),
 (253, 'frame_input_pattern', 'ChartSpeed.Title', 'Speed pattern', NULL),
 (254, 'frame_input_pattern', 'ChartSpeed.BottomAxis', 'Time', NULL),
 (255, 'frame_input_pattern', 'ActionGridCopyRow', 'Copy rows', NULL),
 (256, 'frame_input_pattern', 'ActionGridCutRow', 'Cut rows', NULL),
 (257, 'frame_input_pattern', 'ActionGridPasteRow', 'Paste rows', NULL),
 (258, 'frame_input_pattern', 'ActionGridInsertRow', 'Insert row', NULL),
 (259, 'frame_input_pattern', 'ActionGridDeleteRow', 'Delete rows', NULL),
 (260, 'frame_input_pattern', 'ActionGridClearData', 'Clear all', NULL),
 (261, 'frame_input_pattern', 'ComboBoxPattern', 'Speed pattern', NULL),
 (262, 'frame_input_pattern', 'ComboBoxPattern', 'Position pattern', NULL),
 (263, 'frame_input_pattern', 'Title', 'Drive pattern', NULL),
 (270, 'frame_input_pattern', 'StraightPositionGrid', 'Elapsed time', NULL),
 (271, 'frame_input_pattern', 'StraightPositionGrid', 'Time interval', NULL),
 (272, 'frame_input_pattern', 'StraightPositionGrid', 'Motor speed', NULL),
 (273, 'frame_input_pattern', 'StraightPositionGrid', 'Speed', NULL),
 (274, 'frame_input_pattern', 'StraightPositionGrid', 'Position', NULL),
 (275, 'frame_input_pattern', 'StraightPositionGrid', 'Acceleration time', NULL),
 (276, 'frame_input_pattern', 'StraightPositionGrid', 'Deceleration time', NULL),
 (277, 'frame_input_pattern', 'StraightPositionGrid', 'Acceleration', NULL),
 (278, 'frame_input_pattern', 'StraightPositionGrid', 'Force 1', NULL),
 (279, 'frame_input_pattern', 'StraightPositionGrid', 'Force 2', NULL),
 (280, 'frame_input_pattern', 'StraightPositionGrid', 'Force 3', NULL),
 (281, 'frame_input_pattern', 'StraightPositionGrid', 'Force 4', NULL),
 (282, 'frame_input_pattern', 'StraightPositionGrid', 'Force 5', NULL),
 (285, 'frame_input_pattern', 'RollingPositionGrid', 'Elapsed time', NULL),
 (286, 'frame_input_pattern', 'RollingPositionGrid', 'Time interval', NULL),
 (287, 'frame_input_pattern', 'RollingPositionGrid', 'Motor speed', NULL),
 (288, 'frame_input_pattern', 'RollingPositionGrid', 'Load speed', NULL),
 (289, 'frame_input_pattern', 'RollingPositionGrid', 'Angle', NULL),
 (290, 'frame_input_pattern', 'RollingPositionGrid', 'Acceleration time', NULL),
 (291, 'frame_input_pattern', 'RollingPositionGrid', 'Deceleration time', NULL),
 (292, 'frame_input_pattern', 'RollingPositionGrid', 'Angular acceleration', NULL),
 (293, 'frame_input_pattern', 'RollingPositionGrid', 'Force 1', NULL),
 (294, 'frame_input_pattern', 'RollingPositionGrid', 'Force 2', NULL),
 (295, 'frame_input_pattern', 'RollingPositionGrid', 'Force 3', NULL),
 (296, 'frame_input_pattern', 'RollingPositionGrid', 'Force 4', NULL),
 (297, 'frame_input_pattern', 'RollingPositionGrid', 'Force 5', NULL),
 (300, 'frame_input_pattern', 'StraightSpeedGrid', 'Elapsed time', NULL),
 (301, 'frame_input_pattern', 'StraightSpeedGrid', 'Time interval', NULL),
 (302, 'frame_input_pattern', 'StraightSpeedGrid', 'Motor speed', NULL),
 (303, 'frame_input_pattern', 'StraightSpeedGrid', 'Speed', NULL),
 (304, 'frame_input_pattern', 'StraightSpeedGrid', 'Position', NULL),
 (305, 'frame_input_pattern', 'StraightSpeedGrid', 'Acceleration', NULL),
 (306, 'frame_input_pattern', 'StraightSpeedGrid', 'Force 1', NULL),
 (307, 'frame_input_pattern', 'StraightSpeedGrid', 'Force 2', NULL),
 (308, 'frame_input_pattern', 'StraightSpeedGrid', 'Force 3', NULL),
 (309, 'frame_input_pattern', 'StraightSpeedGrid', 'Force 4', NULL),
 (310, 'frame_input_pattern', 'StraightSpeedGrid', 'Force 5', NULL),
 (315, 'frame_input_pattern', 'RollingSpeedGrid', 'Elapsed time', NULL),
 (316, 'frame_input_pattern', 'RollingSpeedGrid', 'Time interval', NULL),
 (317, 'frame_input_pattern', 'RollingSpeedGrid', 'Motor speed', NULL),
 (318, 'frame_input_pattern', 'RollingSpeedGrid', 'Load speed', NULL),
 (319, 'frame_input_pattern', 'RollingSpeedGrid', 'Angle', NULL),
 (320, 'frame_input_pattern', 'RollingSpeedGrid', 'Angular acceleration', NULL),
 (321, 'frame_input_pattern', 'RollingSpeedGrid', 'Force 1', NULL),
 (322, 'frame_input_pattern', 'RollingSpeedGrid', 'Force 2', NULL),
 (323, 'frame_input_pattern', 'RollingSpeedGrid', 'Force 3', NULL),
 (324, 'frame_input_pattern', 'RollingSpeedGrid', 'Force 4', NULL),
 (325, 'frame_input_pattern', 'RollingSpeedGrid', 'Force 5', NULL),
 -- calculation unit (muv_cd) of each data column, in column order
 (330, 'frame_input_pattern', 'StraightPositionGridMeasure', '1', NULL),
 (331, 'frame_input_pattern', 'StraightPositionGridMeasure', '1', NULL),
 (332, 'frame_input_pattern', 'StraightPositionGridMeasure', '10', NULL),
 (333, 'frame_input_pattern', 'StraightPositionGridMeasure', '22', NULL),
 (334, 'frame_input_pattern', 'StraightPositionGridMeasure', '30', NULL),
 (335, 'frame_input_pattern', 'StraightPositionGridMeasure', '1', NULL),
 (336, 'frame_input_pattern', 'StraightPositionGridMeasure', '1', NULL),
 (337, 'frame_input_pattern', 'StraightPositionGridMeasure', '90', NULL),
 (340, 'frame_input_pattern', 'RollingPositionGridMeasure', '1', NULL),
 (341, 'frame_input_pattern', 'RollingPositionGridMeasure', '1', NULL),
 (342, 'frame_input_pattern', 'RollingPositionGridMeasure', '10', NULL),
 (343, 'frame_input_pattern', 'RollingPositionGridMeasure', '10', NULL),
 (344, 'frame_input_pattern', 'RollingPositionGridMeasure', '40', NULL),
 (345, 'frame_input_pattern', 'RollingPositionGridMeasure', '1', NULL),
 (346, 'frame_input_pattern', 'RollingPositionGridMeasure', '1', NULL),
 (347, 'frame_input_pattern', 'RollingPositionGridMeasure', '100', NULL),
 (350, 'frame_input_pattern', 'StraightSpeedGridMeasure', '1', NULL),
 (351, 'frame_input_pattern', 'StraightSpeedGridMeasure', '1', NULL),
 (352, 'frame_input_pattern', 'StraightSpeedGridMeasure', '10', NULL),
 (353, 'frame_input_pattern', 'StraightSpeedGridMeasure', '22', NULL),
 (354, 'frame_input_pattern', 'StraightSpeedGridMeasure', '30', NULL),
 (355, 'frame_input_pattern', 'StraightSpeedGridMeasure', '90', NULL),
 (360, 'frame_input_pattern', 'RollingSpeedGridMeasure', '1', NULL),
 (361, 'frame_input_pattern', 'RollingSpeedGridMeasure', '1', NULL),
 (362, 'frame_input_pattern', 'RollingSpeedGridMeasure', '10', NULL),
 (363, 'frame_input_pattern', 'RollingSpeedGridMeasure', '10', NULL),
 (364, 'frame_input_pattern', 'RollingSpeedGridMeasure', '40', NULL),
 (365, 'frame_input_pattern', 'RollingSpeedGridMeasure', '100', NULL),
 -- dialogs
 (6000, 'form_option_measure', 'FormTitle', 'Units and precision', NULL),
 (6001, 'form_option_measure', 'DefaultButton', 'Defaults', NULL),
 (6002, 'form_option_measure', 'SaveButton', 'Save', NULL),
 (6003, 'form_option_measure', 'CancelButton', 'Cancel', NULL),
 (6004, 'form_option_measure', 'StartMessage', 'Choose the unit shown for each quantity.', NULL),
 (6005, 'form_option_measure', 'SaveMessage', 'The settings take effect after a restart. Restart now?', NULL),
 (6006, 'form_option_measure', 'LabelPrec', 'Decimal places', NULL),
 (6007, 'form_option_measure', 'OutOfRangeError', 'Decimal places must be between {0} and {1}.', NULL),
 (6050, 'form_change_directory', 'FormCaption', 'Folders', NULL),
 (6051, 'form_change_directory', 'OpenFolderDialogTitle', 'Choose a folder', NULL),
 (6052, 'form_change_directory', 'ButtonOK', 'OK', NULL),
 (6053, 'form_change_directory', 'ButtonCancel', 'Cancel', NULL),
 (6054, 'form_change_directory', 'LabelDirSaveFile', 'Project files', NULL),
 (6055, 'form_change_directory', 'ButtonDirSaveFile', 'Browse...', NULL),
 (6056, 'form_change_directory', 'LabelDirUserFactorFile', 'User element files', NULL),
 (6057, 'form_change_directory', 'ButtonDirUserFactorFile', 'Browse...', NULL),
 (6058, 'form_change_directory', 'LabelDirUserFactorImage', 'User element images', NULL),
 (6059, 'form_change_directory', 'ButtonDirUserFactorImage', 'Browse...', NULL),
 (6060, 'form_change_directory', 'LabelDirPARTdataManager', 'CAD data', NULL),
 (6061, 'form_change_directory', 'ButtonDirPARTdataManager', 'Browse...', NULL),
 (6100, 'form_user_factor', 'FormCaption', 'User elements', NULL),
 (6101, 'form_user_factor', 'OpenDialogImageFile.Filter', 'Images (*.png;*.jpg;*.bmp)|*.png;*.jpg;*.bmp|All files (*.*)|*.*', NULL),
 (6102, 'form_user_factor', 'GroupBoxMenu', 'Based on', NULL),
 (6103, 'form_user_factor', 'LabelMenuBlock', 'Block', NULL),
 (6104, 'form_user_factor', 'GroupBoxFactor', 'Element', NULL),
 (6105, 'form_user_factor', 'LabelFactorName', 'Name', NULL),
 (6106, 'form_user_factor', 'LabelFactorBlock', 'Block', NULL),
 (6107, 'form_user_factor', 'LabelFactorOwner', 'Based on element', NULL),
 (6108, 'form_user_factor', 'LabelDefaultImage', 'Image', NULL),
 (6109, 'form_user_factor', 'ButtonDefaultImage', 'Browse...', NULL),
 (6110, 'form_user_factor', 'LabelSelectImage', 'Image when selected', NULL),
 (6111, 'form_user_factor', 'ButtonSelectImage', 'Browse...', NULL),
 (6112, 'form_user_factor', 'LabelDragImage', 'Image when dragged', NULL),
 (6113, 'form_user_factor', 'ButtonDragImage', 'Browse...', NULL),
 (6114, 'form_user_factor', 'GroupBoxInputData', 'Values', NULL),
 (6115, 'form_user_factor', 'ButtonInsert', 'Save', NULL),
 (6116, 'form_user_factor', 'ButtonDelete', 'Delete', NULL),
 (6117, 'form_user_factor', 'ButtonClose', 'Close', NULL),
 (6118, 'form_user_factor', 'TmeCheckError', 'An element with this name exists already.', NULL),
 (6119, 'form_user_factor', 'DirectoryCheckError', 'The folder for user element files does not exist.', NULL),
 (6120, 'form_user_factor', 'ImageDirectoryCheckError', 'The folder for user element images does not exist.', NULL),
 (6121, 'form_user_factor', 'DefaultImageCheckError', 'The image file does not exist.', NULL),
 (6122, 'form_user_factor', 'SelectImageCheckError', 'The image file for the selected state does not exist.', NULL),
 (6123, 'form_user_factor', 'DragImageCheckError', 'The image file for dragging does not exist.', NULL),
 (6124, 'form_user_factor', 'UserFactorNameCheck', 'The name contains characters that a file name cannot hold.', NULL),
 (6125, 'form_user_factor', 'UserFactorUpdateCheck', 'A user element with this name exists. Replace it?', NULL),
 (6126, 'form_user_factor', 'UserFactorDeleteCheck', 'Delete this user element?', NULL),
 (6127, 'form_user_factor', 'UserFactorMissingCheck', 'The user element file was not found.', NULL),
 (6128, 'form_user_factor', 'UserFactorCommitCheck', 'The user element was saved.', NULL),
 (6129, 'form_user_factor', 'PopertyGrid', 'Item', NULL),
 (6130, 'form_user_factor', 'PopertyGrid', 'Value', NULL),
 (6131, 'form_user_factor', 'PopertyGrid', 'Unit', NULL);

-- physical constants, set at the top of every element, torque and judgement script
INSERT INTO s_physicalconstant (cons_cd, cons_name, cons_value) VALUES
 (1, 'g', '9.80665'),
 (2, 'pi', '3.14159265358979');

-- units: mue_exchange converts a value in mue_from to mue_to (to = from * exchange)
INSERT INTO m_machine_material_class (mmc_cd, mmc_name) VALUES (1, 'Density'), (2, 'Friction coefficient');
INSERT INTO m_machine_unit_class (muc_cd, muc_name, muc_default_muv_cd, muc_mmc_cd) VALUES
 (1, 'Time', 1, NULL),
 (2, 'Rotational speed', 10, NULL),
 (3, 'Linear speed', 20, NULL),
 (4, 'Length', 30, NULL),
 (5, 'Angle', 40, NULL),
 (6, 'Mass', 50, NULL),
 (7, 'Inertia', 61, NULL),
 (8, 'Torque', 70, NULL),
 (9, 'Force', 80, NULL),
 (10, 'Linear acceleration', 90, NULL),
 (11, 'Angular acceleration', 100, NULL),
 (12, 'Density', 111, 1),
 (13, 'Ratio', 120, NULL),
 (14, 'Friction coefficient', 130, 2),
 (15, 'Efficiency', 141, NULL);
WITH u (cd, muc, symbol, base) AS (VALUES
 (1, 1, 's', 1.0), (2, 1, 'ms', 0.001), (3, 1, 'min', 60.0),
 (10, 2, 'r/min', 1.0), (11, 2, 'r/s', 60.0), (12, 2, 'rad/s', 30.0 / 3.14159265358979),
 (20, 3, 'mm/s', 1.0), (21, 3, 'm/s', 1000.0), (22, 3, 'mm/min', 1.0 / 60), (23, 3, 'm/min', 1000.0 / 60),
 (30, 4, 'mm', 1.0), (31, 4, 'm', 1000.0), (32, 4, 'cm', 10.0),
 (40, 5, 'deg', 1.0), (41, 5, 'rad', 180.0 / 3.14159265358979), (42, 5, 'rev', 360.0), (43, 5, 'arcmin', 1.0 / 60),
 (50, 6, 'kg', 1.0), (51, 6, 'g', 0.001), (52, 6, 't', 1000.0),
 (60, 7, 'kg・m2', 1.0), (61, 7, 'kg・cm2', 0.0001), (62, 7, 'g・cm2', 0.0000001),
 (70, 8, 'N・m', 1.0), (71, 8, 'mN・m', 0.001), (72, 8, 'kgf・cm', 0.0980665),
 (80, 9, 'N', 1.0), (81, 9, 'kN', 1000.0), (82, 9, 'kgf', 9.80665),
 (90, 10, 'm/s2', 1.0), (91, 10, 'G', 9.80665), (92, 10, 'mm/s2', 0.001),
 (100, 11, 'rad/s2', 1.0), (101, 11, 'r/min/s', 3.14159265358979 / 30),
 (110, 12, 'kg/m3', 1.0), (111, 12, 'g/cm3', 1000.0),
 (120, 13, '-', 1.0),
 (130, 14, '-', 1.0),
 (140, 15, '-', 1.0), (141, 15, '%', 0.01))
INSERT INTO t_machine_unit_value (muv_cd, muv_muc_cd, muv_symbol) SELECT cd, muc, symbol FROM u;
WITH u (cd, muc, base) AS (VALUES
 (1, 1, 1.0), (2, 1, 0.001), (3, 1, 60.0),
 (10, 2, 1.0), (11, 2, 60.0), (12, 2, 30.0 / 3.14159265358979),
 (20, 3, 1.0), (21, 3, 1000.0), (22, 3, 1.0 / 60), (23, 3, 1000.0 / 60),
 (30, 4, 1.0), (31, 4, 1000.0), (32, 4, 10.0),
 (40, 5, 1.0), (41, 5, 180.0 / 3.14159265358979), (42, 5, 360.0), (43, 5, 1.0 / 60),
 (50, 6, 1.0), (51, 6, 0.001), (52, 6, 1000.0),
 (60, 7, 1.0), (61, 7, 0.0001), (62, 7, 0.0000001),
 (70, 8, 1.0), (71, 8, 0.001), (72, 8, 0.0980665),
 (80, 9, 1.0), (81, 9, 1000.0), (82, 9, 9.80665),
 (90, 10, 1.0), (91, 10, 9.80665), (92, 10, 0.001),
 (100, 11, 1.0), (101, 11, 3.14159265358979 / 30),
 (110, 12, 1.0), (111, 12, 1000.0),
 (120, 13, 1.0), (130, 14, 1.0),
 (140, 15, 1.0), (141, 15, 0.01))
INSERT INTO m_machine_unit_exc (mue_from_muv_cd, mue_to_muv_cd, mue_exchange)
 SELECT a.cd, b.cd, a.base / b.base FROM u AS a INNER JOIN u AS b ON a.muc = b.muc ORDER BY a.cd, b.cd;

-- materials: mmm_value in the calculation unit of the inputs that offer them
INSERT INTO m_machine_material (mmm_cd, mmm_mmc_cd, mmm_name, mmm_value, mmm_muv_cd) VALUES
 (1, 1, 'Steel', 7850, 110),
 (2, 1, 'Stainless steel', 7930, 110),
 (3, 1, 'Aluminium', 2700, 110),
 (4, 1, 'Brass', 8500, 110),
 (5, 1, 'Polyacetal', 1410, 110),
 (10, 2, 'Linear guide (rolling)', 0.01, 130),
 (11, 2, 'Ball bushing', 0.005, 130),
 (12, 2, 'Slide guide, lubricated', 0.1, 130),
 (13, 2, 'Steel on steel, dry', 0.3, 130),
 (14, 2, 'Rubber belt on steel', 0.5, 130);

-- machine blocks: docking 0 = turning, 1 = straight; a block follows another when its docking_in equals the
-- other's docking_out (the motor hands on a turning shaft)
INSERT INTO m_machine_block (mmb_cd, mmb_name, mmb_docking_in, mmb_docking_out, mmb_image, mmb_note) VALUES
 (1, 'Rotary transmission', 0, 0, 'block1.jpg', NULL),
 (2, 'Rotary to linear', 0, 1, 'block2.jpg', NULL),
 (3, 'Linear load', 1, 1, 'block3.jpg', NULL),
 (4, 'Rotary load', 0, 0, 'block4.jpg', NULL);

-- elements; tme_cd 10 is the motor's own input set and formula and belongs to no block
INSERT INTO t_machine_element (tme_cd, tme_mmb_cd, tme_name, tme_behavior, tme_element_type, tme_img_path, tme_selected_img_path, tme_draged_img_path, tme_note) VALUES
 (10, 0, 'Motor', 0, 0, NULL, NULL, NULL, 'Motor shaft with optional gear head'),
 (11, 1, 'Coupling', 0, 0, 'e11.jpg', 'e11-on.jpg', 'e11-drag.jpg', 'Shaft coupling'),
 (12, 1, 'Gear reducer', 0, 0, 'e12.jpg', 'e12-on.jpg', 'e12-drag.jpg', 'Reduction gear'),
 (13, 1, 'Belt and pulleys', 0, 0, 'e13.jpg', 'e13-on.jpg', 'e13-drag.jpg', 'Belt drive between two pulleys'),
 (21, 2, 'Ball screw', 0, 0, 'e21.jpg', 'e21-on.jpg', 'e21-drag.jpg', 'Ball screw driving a nut'),
 (22, 2, 'Rack and pinion', 0, 0, 'e22.jpg', 'e22-on.jpg', 'e22-drag.jpg', 'Pinion driving a rack'),
 (23, 2, 'Belt conveyor', 0, 0, 'e23.jpg', 'e23-on.jpg', 'e23-drag.jpg', 'Belt between two equal pulleys moving a load'),
 (31, 3, 'Table', 0, 0, 'e31.jpg', 'e31-on.jpg', 'e31-drag.jpg', 'Horizontal table on guides'),
 (32, 3, 'Vertical axis', 1, 0, 'e32.jpg', 'e32-on.jpg', 'e32-drag.jpg', 'Load lifted against gravity'),
 (33, 3, 'External force', 0, 1, 'e33.jpg', 'e33-on.jpg', 'e33-drag.jpg', 'Force against the motion'),
 (41, 4, 'Disc', 0, 0, 'e41.jpg', 'e41-on.jpg', 'e41-drag.jpg', 'Solid rotating disc'),
 (42, 4, 'Turntable', 0, 0, 'e42.jpg', 'e42-on.jpg', 'e42-drag.jpg', 'Table disc carrying a work piece'),
 (43, 4, 'External torque', 0, 1, 'e43.jpg', 'e43-on.jpg', 'e43-drag.jpg', 'Torque against the rotation');

-- input items (tmv_start_value in the calculation unit tmv_muv_cd; tmv_req_value 1 = zero not allowed) and the
-- unit of each carry value for printouts (tmv_cd 900-909, in no element)
INSERT INTO t_machine_value (tmv_cd, tmv_name, tmv_symbol, tmv_start_value, tmv_max_value, tmv_muv_cd, tmv_req_value) VALUES
 (1, 'Gear inertia', 'Jg', 0, NULL, 61, NULL),
 (79, 'Gear friction torque', 'Tg', 0, NULL, 70, NULL),
 (94, 'Reduction ratio', 'N', 1, NULL, 120, NULL),
 (96, 'Gear efficiency', 'Eta', 1, NULL, 140, NULL),
 (110, 'Gear backlash', 'B', 0, NULL, 40, NULL),
 (200, 'Coupling inertia', 'Jc', 0.1, NULL, 61, 1),
 (201, 'Reduction ratio', 'Ratio', 10, NULL, 120, 1),
 (202, 'Efficiency', 'Eff', 0.9, NULL, 140, 1),
 (203, 'Inertia at the input', 'Jgr', 0.2, NULL, 61, NULL),
 (204, 'Backlash at the output', 'Bl', 0.05, NULL, 40, NULL),
 (205, 'Driving pulley diameter', 'D1', 40, NULL, 30, 1),
 (206, 'Driven pulley diameter', 'D2', 80, NULL, 30, 1),
 (207, 'Width', 'Wp', 20, NULL, 30, 1),
 (208, 'Density', 'Rho', 7850, NULL, 110, 1),
 (209, 'Belt mass', 'Mb', 0.1, NULL, 50, NULL),
 (210, 'Lead', 'P', 10, NULL, 30, 1),
 (211, 'Screw diameter', 'Ds', 16, NULL, 30, 1),
 (212, 'Screw length', 'Ls', 500, NULL, 30, 1),
 (213, 'Pinion pitch diameter', 'Dp', 40, NULL, 30, 1),
 (214, 'Pulley diameter', 'Dp', 50, NULL, 30, 1),
 (215, 'Load mass', 'M', 10, NULL, 50, 1),
 (216, 'Friction coefficient', 'Mu', 0.1, NULL, 130, NULL),
 (217, 'Static friction coefficient', 'Mu0', 0.15, NULL, 130, NULL),
 (218, 'Counterweight mass', 'Mc', 0, NULL, 50, NULL),
 (219, 'Guide friction force', 'Ff', 5, NULL, 80, NULL),
 (220, 'Force', 'Fe', 100, NULL, 80, 1),
 (221, 'Diameter', 'D', 200, NULL, 30, 1),
 (222, 'Thickness', 'Tk', 10, NULL, 30, 1),
 (223, 'Friction torque', 'Tf', 0.1, NULL, 70, NULL),
 (224, 'Work mass', 'Mw', 2, NULL, 50, NULL),
 (225, 'Work radius', 'Rw', 80, NULL, 30, NULL),
 (226, 'Torque', 'Te', 1, NULL, 70, 1),
 (900, 'Load inertia', 'JLout', NULL, NULL, 61, NULL),
 (901, 'Friction torque', 'TFout', NULL, NULL, 70, NULL),
 (902, 'Starting torque', 'TUout', NULL, NULL, 70, NULL),
 (903, 'Holding torque', 'THout', NULL, NULL, 70, NULL),
 (905, 'Moving mass', 'WAout', NULL, NULL, 50, NULL),
 (906, 'Friction force', 'Fout', NULL, NULL, 80, NULL),
 (907, 'Starting force', 'Uout', NULL, NULL, 80, NULL),
 (908, 'Holding force', 'Hout', NULL, NULL, 80, NULL),
 (909, 'Backlash', 'Aout', NULL, NULL, 30, NULL);
INSERT INTO t_machine_value_cross (mvc_tme_cd, mvc_tmv_cd) VALUES
 (10, 1), (10, 79), (10, 94), (10, 96), (10, 110),
 (11, 200),
 (12, 201), (12, 202), (12, 203), (12, 204),
 (13, 202), (13, 205), (13, 206), (13, 207), (13, 208), (13, 209),
 (21, 202), (21, 208), (21, 210), (21, 211), (21, 212),
 (22, 202), (22, 207), (22, 208), (22, 213),
 (23, 202), (23, 207), (23, 208), (23, 209), (23, 214),
 (31, 215), (31, 216), (31, 217),
 (32, 215), (32, 218), (32, 219),
 (33, 220),
 (41, 208), (41, 221), (41, 222), (41, 223),
 (42, 208), (42, 221), (42, 222), (42, 223), (42, 224), (42, 225),
 (43, 226);

-- element formulas, one line a row, run in mcv_cd order with the carry values of the next element (…in)
INSERT INTO m_machine_calc_value (mcv_cd, mcv_tme_cd, mcv_value) VALUES
 (1000, 10, 'If N <= 0 Then N = 1'),
 (1001, 10, 'If Eta <= 0 Then Eta = 1'),
 (1002, 10, 'JLout = JLin / N ^ 2 + Jg'),
 (1003, 10, 'TFout = TFin / (N * Eta) + Tg'),
 (1004, 10, 'TUout = TUin / (N * Eta)'),
 (1005, 10, 'THout = THin / (N * Eta)'),
 (1006, 10, 'Vout = Vin / N'),
 (1007, 10, 'Bout = Bin + B / 360 * Vin'),
 (1100, 11, 'JLout = JLin + Jc'),
 (1101, 11, 'TFout = TFin'),
 (1102, 11, 'TUout = TUin'),
 (1103, 11, 'THout = THin'),
 (1104, 11, 'Vout = Vin'),
 (1105, 11, 'Bout = Bin'),
 (1200, 12, 'JLout = JLin / Ratio ^ 2 + Jgr'),
 (1201, 12, 'TFout = TFin / (Ratio * Eff)'),
 (1202, 12, 'TUout = TUin / (Ratio * Eff)'),
 (1203, 12, 'THout = THin / (Ratio * Eff)'),
 (1204, 12, 'Vout = Vin / Ratio'),
 (1205, 12, 'Bout = Bin + Bl / 360 * Vin'),
 (1300, 13, 'R = D2 / D1'),
 (1301, 13, 'J1 = pi * Rho * (Wp / 1000) * (D1 / 1000) ^ 4 / 32 * 10000'),
 (1302, 13, 'J2 = pi * Rho * (Wp / 1000) * (D2 / 1000) ^ 4 / 32 * 10000'),
 (1303, 13, 'JLout = J1 + Mb * (D1 / 20) ^ 2 + (J2 + JLin) / R ^ 2'),
 (1304, 13, 'TFout = TFin / (R * Eff)'),
 (1305, 13, 'TUout = TUin / (R * Eff)'),
 (1306, 13, 'THout = THin / (R * Eff)'),
 (1307, 13, 'Vout = Vin / R'),
 (1308, 13, 'Bout = Bin'),
 (2100, 21, 'K = P / 10 / (2 * pi)'),
 (2101, 21, 'JLout = pi * Rho * (Ls / 1000) * (Ds / 1000) ^ 4 / 32 * 10000 + WAin * K ^ 2'),
 (2102, 21, 'TFout = Fin * K / 100 / Eff'),
 (2103, 21, 'TUout = Uin * K / 100 / Eff'),
 (2104, 21, 'THout = Hin * K / 100 / Eff'),
 (2105, 21, 'Vout = Vin * P'),
 (2106, 21, 'Bout = Ain'),
 (2200, 22, 'K = Dp / 20'),
 (2201, 22, 'JLout = pi * Rho * (Wp / 1000) * (Dp / 1000) ^ 4 / 32 * 10000 + WAin * K ^ 2'),
 (2202, 22, 'TFout = Fin * K / 100 / Eff'),
 (2203, 22, 'TUout = Uin * K / 100 / Eff'),
 (2204, 22, 'THout = Hin * K / 100 / Eff'),
 (2205, 22, 'Vout = Vin * pi * Dp'),
 (2206, 22, 'Bout = Ain'),
 (2300, 23, 'K = Dp / 20'),
 (2301, 23, 'JLout = 2 * pi * Rho * (Wp / 1000) * (Dp / 1000) ^ 4 / 32 * 10000 + (WAin + Mb) * K ^ 2'),
 (2302, 23, 'TFout = Fin * K / 100 / Eff'),
 (2303, 23, 'TUout = Uin * K / 100 / Eff'),
 (2304, 23, 'THout = Hin * K / 100 / Eff'),
 (2305, 23, 'Vout = Vin * pi * Dp'),
 (2306, 23, 'Bout = Ain'),
 (3100, 31, 'S = Mu0 - Mu'),
 (3101, 31, 'If S < 0 Then S = 0'),
 (3102, 31, 'WAout = WAin + M'),
 (3103, 31, 'Fout = Fin + Mu * M * g'),
 (3104, 31, 'Uout = Uin + S * M * g'),
 (3105, 31, 'Hout = Hin'),
 (3106, 31, 'Aout = Ain'),
 (3107, 31, 'Vout = Vin'),
 (3200, 32, 'WAout = WAin + M + Mc'),
 (3201, 32, 'Fout = Fin + Ff'),
 (3202, 32, 'Uout = Uin'),
 (3203, 32, 'Hout = Hin + (M - Mc) * g'),
 (3204, 32, 'Aout = Ain'),
 (3205, 32, 'Vout = Vin'),
 (3300, 33, 'WAout = WAin'),
 (3301, 33, 'Fout = Fin'),
 (3302, 33, 'Uout = Uin'),
 (3303, 33, 'Hout = Hin + Fe'),
 (3304, 33, 'Aout = Ain'),
 (3305, 33, 'Vout = Vin'),
 (4100, 41, 'JLout = JLin + pi * Rho * (Tk / 1000) * (D / 1000) ^ 4 / 32 * 10000'),
 (4101, 41, 'TFout = TFin + Tf'),
 (4102, 41, 'TUout = TUin'),
 (4103, 41, 'THout = THin'),
 (4104, 41, 'Vout = Vin'),
 (4105, 41, 'Bout = Bin'),
 (4200, 42, 'JLout = JLin + pi * Rho * (Tk / 1000) * (D / 1000) ^ 4 / 32 * 10000 + Mw * (Rw / 10) ^ 2'),
 (4201, 42, 'TFout = TFin + Tf'),
 (4202, 42, 'TUout = TUin'),
 (4203, 42, 'THout = THin'),
 (4204, 42, 'Vout = Vin'),
 (4205, 42, 'Bout = Bin'),
 (4300, 43, 'JLout = JLin'),
 (4301, 43, 'TFout = TFin'),
 (4302, 43, 'TUout = TUin'),
 (4303, 43, 'THout = THin + Te'),
 (4304, 43, 'Vout = Vin'),
 (4305, 43, 'Bout = Bin');

-- values worked out from an element's inputs for display (the script sees only the inputs and sets Result)
INSERT INTO m_tmp_calc (mtc_cd, mtc_tme_cd, mtc_title, mtc_value, mtc_muv_cd) VALUES
 (2, 13, 'Speed ratio', 'Result = D2 / D1', 120),
 (3, 21, 'Screw inertia', 'Result = 3.14159265358979 * Rho * (Ls / 1000) * (Ds / 1000) ^ 4 / 32 * 10000', 61),
 (4, 21, 'Travel per revolution', 'Result = P', 30),
 (5, 22, 'Travel per revolution', 'Result = 3.14159265358979 * Dp', 30),
 (6, 23, 'Travel per revolution', 'Result = 3.14159265358979 * Dp', 30),
 (7, 31, 'Friction force', 'Result = Mu * M * 9.80665', 80),
 (8, 32, 'Holding force', 'Result = (M - Mc) * 9.80665', 80),
 (9, 41, 'Disc inertia', 'Result = 3.14159265358979 * Rho * (Tk / 1000) * (D / 1000) ^ 4 / 32 * 10000', 61),
 (10, 42, 'Table and work inertia', 'Result = 3.14159265358979 * Rho * (Tk / 1000) * (D / 1000) ^ 4 / 32 * 10000 + Mw * (Rw / 10) ^ 2', 61);

-- drive-pattern grid scripts and interval-torque formulas (lines joined with CRLF below)
INSERT INTO m_drive_pattern (mdp_cd, mdp_class, mdp_value) VALUES
 (901, 'SetElapsedTime', 'TimeInterval = ElapsedTime - BeforeTime'),
 (902, 'SetTimeInterval', 'ElapsedTime = BeforeTime + TimeInterval'),
 (903, 'SetSpeed', 'Frequency = 0
If V <> 0 Then Frequency = Speed / V'),
 (904, 'SetFrequency', 'Speed = Frequency * V'),
 (905, 'StraightChangePosition', 'Position = PrePosition + (PreFrequency + Frequency) / 2 * V * TimeInterval / 60'),
 (906, 'RollingChangePosition', 'Position = PrePosition + (PreFrequency + Frequency) / 2 * V * TimeInterval / 60 * 360'),
 (907, 'StraightUpdateSpeed', 'Run = TimeInterval - (Acceleration + Deceleration) / 2
Speed = 0
If Run > 0 Then Speed = (Position - PrePosition) / Run * 60
Frequency = 0
If V <> 0 Then Frequency = Speed / V'),
 (908, 'RollingUpdateSpeed', 'Run = TimeInterval - (Acceleration + Deceleration) / 2
Speed = 0
If Run > 0 Then Speed = (Position - PrePosition) / Run / 6
Frequency = 0
If V <> 0 Then Frequency = Speed / V'),
 (909, 'StraightSpeedGridAcceleration', 'Acceleration = 0
If TimeInterval > 0 Then Acceleration = (Speed - PreSpeed) / 60000 / TimeInterval'),
 (910, 'RollingSpeedGridAcceleration', 'Acceleration = 0
If TimeInterval > 0 Then Acceleration = (AngularSpeed - PreAngularSpeed) * Atn(1) * 8 / 60 / TimeInterval'),
 (911, 'StraightPositionGridAcceleration', 'Ramp = Acceleration
If Ramp <= 0 Then Ramp = Deceleration
AcceleratedVelocity = 0
If Ramp > 0 Then AcceleratedVelocity = Abs(Speed) / 60000 / Ramp'),
 (912, 'RollingPositionGridAcceleration', 'Ramp = Acceleration
If Ramp <= 0 Then Ramp = Deceleration
AcceleratedVelocity = 0
If Ramp > 0 Then AcceleratedVelocity = Abs(Speed) * Atn(1) * 8 / 60 / Ramp'),
 (913, 'TorqueValueFormula', 'Direction = 0
If Frequency + PreFrequency > 0 Then Direction = 1
If Frequency + PreFrequency < 0 Then Direction = -1
FStop = Direction
FSpeed = Frequency * V
Alpha = 0
If TimeInterval > 0 Then Alpha = (Frequency - PreFrequency) * 2 * pi / 60 / TimeInterval
FAdjustableSpeedTorque = (JL + RotorInertia) / 10000 * Alpha
FAdjustableSpeedTorqueS = FAdjustableSpeedTorque * Modulus
FFrictionTorque = TF * Direction
FStartingTorque = 0
If PreFrequency = 0 And Frequency <> 0 Then FStartingTorque = TU * Direction
FEpigeneConservation = TH
FIntervalTorque = FAdjustableSpeedTorque + FFrictionTorque + FStartingTorque + FEpigeneConservation
FIntervalTorqueS = FAdjustableSpeedTorqueS + FFrictionTorque + FStartingTorque + FEpigeneConservation'),
 (914, 'NecessityMaxTorque', 'NecessityMaxTorque = 0
NecessityMaxTorqueS = 0
For i = 1 To UBound(Torque)
If Abs(Torque(i)) > NecessityMaxTorque Then NecessityMaxTorque = Abs(Torque(i))
If Abs(TorqueS(i)) > NecessityMaxTorqueS Then NecessityMaxTorqueS = Abs(TorqueS(i))
Next'),
 (915, 'EffectiveTorqueFormula', 'SumSquare = 0
SumTime = 0
For i = 1 To UBound(IntervalTime)
SumSquare = SumSquare + IntervalTorque(i) ^ 2 * IntervalTime(i)
SumTime = SumTime + IntervalTime(i)
Next
EffectiveTorque = 0
If SumTime > 0 Then EffectiveTorque = Sqr(SumSquare / SumTime)'),
 (916, 'MotorRunningTorqueMax', 'MotorRunningTorqueMax = 0
For i = 1 To UBound(Frequency)
Running = Abs(FrictionTorque(i) + EpigeneConservation(i))
If Frequency(i) = 0 And PreFrequency(i) = 0 Then Running = 0
If Running > MotorRunningTorqueMax Then MotorRunningTorqueMax = Running
Next'),
 (917, 'MotorEpigeneTorqueMax', 'MotorEpigeneTorqueMax = 0
For i = 1 To UBound(EpigeneConservation)
If Abs(EpigeneConservation(i)) > MotorEpigeneTorqueMax Then MotorEpigeneTorqueMax = Abs(EpigeneConservation(i))
Next');
UPDATE m_drive_pattern SET mdp_value = replace(replace(mdp_value, char(13), ''), char(10), char(13, 10)) WHERE mdp_cd BETWEEN 901 AND 917;

-- acceleration curves: the peak factor multiplies the acceleration torque
INSERT INTO m_sigmoidal_curve (msc_cd, msc_drive_caption, msc_modulus, msc_motor_caption, msc_editable, msc_adhibition) VALUES
 (1, 'Linear (trapezoid)', 1.0, 'linear acceleration', 0, 0),
 (2, 'S-curve', 2.0, 'S-curve acceleration', 0, 1),
 (3, 'S-curve, own factor', 1.5, 'S-curve acceleration', 1, 1);
