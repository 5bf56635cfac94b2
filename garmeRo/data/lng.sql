-- lng.pck, the caption database garmeRo opens beside its exe (frmStart.vb, frmChooseLanguage.vb).
-- data.targets turns this file into lng.pck with the sqlite3 command-line tool.
-- LangName_Table lists the languages; Language_Table has an ID column and one text column per
-- language, named as in LangName_Table. mLanguage.ChangeLanguage copies column <language> of each
-- row into strCaptionTexts(ID) (0..1600). One row per caption index the code reads.
-- A caption joined with values ("... & name & ?") is written so that the joined sentence reads right.

BEGIN TRANSACTION;

CREATE TABLE LangName_Table (LangName TEXT COLLATE NOCASE);
INSERT INTO LangName_Table VALUES ('English');

CREATE TABLE Language_Table (ID INTEGER, English TEXT COLLATE NOCASE);

-- Main window (frmStart, mLanguage, mMain)
INSERT INTO Language_Table VALUES
(2, 'Exit'),
(3, 'Start the SIP server'),
(4, 'Stop the SIP server'),
(5, 'Settings'),
(6, 'Website'),
(7, 'Available memory (K):'),
(8, 'Registered users:'),
(9, 'Total calls:'),
(10, 'SIP server is stopped'),
(12, 'Check for updates'),
(17, 'Extension'),
(18, 'Ext.'),
(20, 'Alias'),
(21, 'Name'),
(22, 'R'),
(23, 'Rings on incoming calls'),
(24, 'B'),
(25, 'Blocked'),
(31, 'Dialed number'),
(32, 'Status'),
(36, 'The database file was not found:'),
(37, 'The phone book database was not found:'),
(38, 'The language file was not found: '),
(39, 'No extension has been created yet.'),
(40, 'Please create at least one extension in the settings.'),
(41, 'All calls in progress will be ended.'),
(42, 'Do you want to stop the SIP server?'),
(43, 'SIP server is stopped'),
(45, 'pbx-sysLog.txt has been created.'),
(46, 'Do you want to open pbx-sysLog.txt now?'),
(47, 'The folder SystemMsg was not found. The program will close.'),
(48, 'A queue set for incoming calls does not exist. The SIP server will be stopped.'),
(49, 'The provisioning (HTTP) server is not enabled in the settings.'),
(50, 'The server settings are incomplete.'),
(51, 'Please enter the listen IP address, the SIP port, the RTP ports,'),
(52, 'the voice codec and the country prefix'),
(54, 'in the settings (General).'),
(53, 'No network connection is available.'),
(59, 'Do you want to delete the administrator');

-- Authentication (AuthForm)
INSERT INTO Language_Table VALUES
(101, 'Authentication'),
(102, 'User name (admin):'),
(103, 'Password:'),
(104, 'Connect'),
(105, 'Exit'),
(106, 'Wrong user name or password.');

-- Administrators (frmAdmin)
INSERT INTO Language_Table VALUES
(121, 'Administrator'),
(122, 'Password'),
(123, 'Please enter an administrator name.'),
(124, 'Please enter a password.'),
(125, 'Save the new administrator?'),
(126, 'already exists.'),
(128, 'Select an administrator to delete.'),
(129, 'Administrator accounts');

-- Answer machine (frmAnswerMachine)
INSERT INTO Language_Table VALUES
(151, 'Answer machine'),
(152, 'New time range'),
(153, 'Day'),
(154, 'From'),
(155, 'Until'),
(156, 'Activate answer machine'),
(157, 'Greeting (*.wav):'),
(158, 'Answer machine on'),
(159, 'Record a message after the tone'),
(160, 'Please choose the greeting wave file.'),
(161, 'The greeting wave file does not exist.'),
(162, 'The answer machine settings have been saved.'),
(163, 'The answer machine settings could not be saved.'),
(164, 'Please choose a day.'),
(165, 'Start time and end time must differ.'),
(166, 'The start time must be before the end time.'),
(167, 'This time range already exists.'),
(168, 'The start time overlaps'),
(169, ' the existing time range'),
(170, 'The end time overlaps'),
(171, 'Do you want to save the new time range'),
(172, 'Please select a time range to delete.'),
(173, 'Do you want to delete the time range'),
(174, 'The time range has been deleted.'),
(175, 'The time range was not found.'),
(176, 'Recording'),
(177, 'Recording time in seconds'),
(178, 'The greeting wave file does not exist:');

-- Dial plan (frmDialPlan)
INSERT INTO Language_Table VALUES
(301, 'Dial plan settings'),
(302, 'If the user dials a number with the prefix'),
(303, 'add the prefix'),
(304, 'to the number'),
(305, 'and place the call on the line'),
(306, 'Dial plans'),
(307, 'Please enter the user prefix.'),
(308, 'The prefix'),
(309, 'already exists.'),
(310, 'Please choose a line.'),
(313, 'Delete dial plan'),
(314, 'The dial plan has been deleted.'),
(315, 'Save dial plan'),
(316, 'Prefix'),
(317, 'Line'),
(319, 'The dial plan has been saved.'),
(320, 'The dial plan could not be saved.');

-- Extension exists (cLoginConfig)
INSERT INTO Language_Table VALUES
(326, 'This extension already exists.');

-- Record a wave file (frmRecord)
INSERT INTO Language_Table VALUES
(361, 'Record'),
(362, 'Record'),
(363, 'Stop'),
(364, 'Browse'),
(365, 'Play'),
(366, 'Exit'),
(367, 'The recording has been saved.');

-- Phone provisioning (frmProvisioning), DTMF digit list (frmLineConfig, frmGatewayConfig)
INSERT INTO Language_Table VALUES
(415, 'Codec configuration'),
(416, 'Enabled'),
(417, 'Disabled'),
(418, 'Save extension'),
(419, 'New extension'),
(420, 'Delete extension'),
(425, 'Digit'),
(426, 'Extension'),
(427, 'Description'),
(431, 'Provisioning'),
(432, 'Phone model'),
(433, 'MAC address'),
(434, 'IP address'),
(435, 'Ring tone (external)'),
(436, 'Ring tone (internal)'),
(437, 'Phone language'),
(441, 'Default ring tone'),
(442, 'Ring tone 1'),
(443, 'Ring tone 2'),
(444, 'Ring tone 3'),
(445, '<< choose a model >>');

-- Extensions (cLoginConfig)
INSERT INTO Language_Table VALUES
(456, 'The extension has been saved.'),
(457, 'Please enter the extension number.'),
(458, 'The extension number may contain digits only.'),
(459, 'Please enter a password.'),
(460, 'Please enter a name.'),
(461, 'Please enable at least one codec.'),
(462, 'Please enter the number to divert all calls to.'),
(463, 'Please enter the MAC address of the phone.'),
(464, 'Please choose DHCP or a static IP address for the phone.'),
(465, 'Please choose a phone model for this MAC address.'),
(466, 'Do you want to add the extension'),
(467, 'Do you want to update the extension'),
(468, 'Do you want to delete the extension'),
(469, 'This MAC address is already used by extension'),
(470, 'The extension could not be deleted.'),
(471, 'The extension has been deleted.');

-- Phone book (frmPhoneBook)
INSERT INTO Language_Table VALUES
(472, 'Name'),
(473, 'Contact person'),
(474, 'Phone number'),
(475, 'E-mail'),
(476, 'Address'),
(477, 'Zip code'),
(478, 'Town'),
(479, 'Country'),
(480, 'Please enter a name.'),
(481, 'Please enter a phone number.'),
(482, 'Please select a contact to delete.'),
(483, 'Do you want to delete the contact'),
(484, 'Save contact'),
(485, 'New contact'),
(486, 'Delete contact');

-- Shared buttons and message box titles
INSERT INTO Language_Table VALUES
(501, 'Save'),
(502, 'Delete'),
(503, 'New administrator'),
(505, 'Attention'),
(506, 'Browse'),
(507, 'Edit'),
(508, 'Do you want to save the changes?'),
(509, 'Information'),
(511, 'Close'),
(512, 'Show or hide the password');

-- Update (frmUpdate)
INSERT INTO Language_Table VALUES
(551, 'Update'),
(552, 'Installed version:'),
(553, 'Available version:'),
(554, 'Download:'),
(555, 'Save to:'),
(556, 'Download'),
(557, 'Exit'),
(558, 'New version available:'),
(559, 'No newer version is available.'),
(560, 'A new version is available. Do you want to download it now?'),
(561, 'Downloaded version:'),
(562, 'The file garmeRo-setup.zip has been saved in the program folder.'),
(563, 'Close the program and unpack the file'),
(564, 'to install the new version.');

-- General settings (frmGeneralForm)
INSERT INTO Language_Table VALUES
(601, 'SIP server settings'),
(602, 'Remote access (Telnet)'),
(603, 'Auto-provisioning'),
(604, 'Start the SIP server when the program starts'),
(605, 'Wave files (*.wav)'),
(606, 'Music on hold (*.wav):'),
(607, 'Dial tone (*.wav):'),
(608, 'Forbidden number (*.wav):'),
(609, 'Record all calls'),
(611, 'Statistics'),
(612, 'Please enter the listen IP address.'),
(617, 'Please enter the SIP listen port.'),
(618, 'Please enter the RTP start port.'),
(619, 'Please enter the RTP end port.'),
(620, 'Please enter the voice codec.'),
(621, 'Please choose the music on hold wave file.'),
(622, 'The music on hold wave file does not exist.'),
(623, 'Please choose the dial tone wave file.'),
(624, 'The dial tone wave file does not exist.'),
(625, 'Please choose the forbidden number wave file.'),
(626, 'The forbidden number wave file does not exist.'),
(627, 'The settings have been saved.'),
(628, 'The settings could not be saved.'),
(629, 'Save settings'),
(631, 'The music on hold wave file was not found:'),
(632, 'The dial tone wave file was not found:'),
(633, 'The forbidden number wave file was not found:'),
(635, 'Please enter the timeout in seconds.'),
(636, 'Please enter the redirect timeout in seconds.'),
(637, 'Please enter the blind transfer timeout in seconds.'),
(640, 'Please choose the transfer wave file.'),
(641, 'The transfer wave file does not exist.'),
(642, 'Country prefix:'),
(643, 'Redirect PBX to number:');

-- Configuration window, tree and page headers (frmMainForm, frmSecurity)
INSERT INTO Language_Table VALUES
(651, 'Configuration'),
(652, 'General'),
(653, 'Extensions'),
(654, 'Lines'),
(655, 'Ring groups'),
(656, 'Dial plan'),
(657, 'Automatic operator'),
(658, 'Answer machine'),
(659, 'Security'),
(660, 'Administrators'),
(661, 'Phone book'),
(662, 'Queues'),
(663, 'Direct PBX'),
(664, 'Gateways / ATA');

-- First run and database set-up (frmChooseLanguage, mAddRecords)
INSERT INTO Language_Table VALUES
(701, 'Do you want to use this language?'),
(703, 'The administrator account has been created.'),
(704, 'User name: admin'),
(705, 'Password: 1234'),
(706, 'Please change the password in the settings (Administrators).'),
(710, 'The default security settings have been saved.'),
(711, 'The countries and prefixes have been imported.'),
(712, 'The file forbiddenCounties.txt was not found. No countries were imported.'),
(713, 'Error while importing the countries');

-- License key file (mLicense, frmStart)
INSERT INTO Language_Table VALUES
(721, 'More than one key file (*.key) was found in the program folder.'),
(722, 'Please leave only one key file there.'),
(723, 'No valid license was found. The SIP server cannot be started.'),
(729, 'Please check the key file in the program folder.');

-- Countries and prefixes (frmAddCountry)
INSERT INTO Language_Table VALUES
(801, 'Continent'),
(802, 'Country'),
(803, 'Prefix'),
(804, 'Allow calls to this prefix'),
(805, 'Save'),
(806, 'New'),
(807, 'Delete'),
(808, 'Exit'),
(809, 'Please choose a continent'),
(811, 'Please enter a country.'),
(812, 'Please enter a prefix.'),
(813, 'This prefix already exists:'),
(814, 'Do you want to update it?'),
(815, 'The entry has been updated.'),
(816, 'The entry has been saved.'),
(817, 'Do you want to delete this entry?'),
(818, 'Countries and prefixes');

-- Lines (frmLinesList, frmLineMain, frmAddEditLine, frmLineConfig, cLineConfig)
INSERT INTO Language_Table VALUES
(901, 'Edit line'),
(902, 'New line'),
(903, 'Delete line'),
(904, 'Please select a line first.'),
(905, 'Reg.'),
(906, 'Register on start'),
(907, 'Line'),
(908, 'Line name'),
(909, 'Phone number'),
(911, 'Reject the call'),
(912, 'Connect to extension'),
(913, 'Ring group'),
(914, 'Put in queue'),
(915, 'Automatic operator'),
(916, 'Destination'),
(921, 'Line'),
(922, 'Incoming calls'),
(931, 'Save line'),
(932, 'New line'),
(933, 'Delete line'),
(934, 'Show or hide the password'),
(935, 'Line ID:'),
(936, 'Line name:'),
(937, 'Phone number:'),
(938, 'Line details'),
(939, 'Authorized user:'),
(940, 'Password:'),
(941, 'Domain/Realm:'),
(942, 'Register line'),
(971, 'Reject the call'),
(972, 'Ring group'),
(974, 'Connect to extension'),
(975, 'Put in queue'),
(977, 'Enabled codecs'),
(978, 'Disabled codecs'),
(979, 'Please enter the line name.'),
(980, 'Please enter the line ID.'),
(981, 'Please enter the authorized user.'),
(982, 'Please enter the password.'),
(983, 'Please enter the domain/realm.'),
(984, 'Please enable at least one codec.'),
(985, 'Please choose the extension to connect calls to.'),
(986, 'Please choose a queue.'),
(987, 'Do you want to add the new line?'),
(988, 'The line has been saved.'),
(989, 'The line could not be saved:'),
(990, 'The line has been updated.'),
(991, 'The line could not be updated:'),
(992, 'Do you want to delete the line'),
(993, 'The line has been deleted.'),
(994, 'The entry could not be deleted.'),
(995, 'Automatic operator'),
(996, 'A line with this name already exists.'),
(997, 'There are no extensions yet. Please create an extension first.'),
(998, 'There are no ring groups yet.'),
(999, 'There is no automatic operator yet.'),
(1000, 'There are no queues yet.');

-- Ring groups (frmRingGroups, cRingGroups)
INSERT INTO Language_Table VALUES
(1101, 'Save ring group'),
(1102, 'New ring group'),
(1103, 'Delete ring group'),
(1104, 'Ring groups'),
(1105, 'Name:'),
(1106, 'Process mode:'),
(1107, 'Active ring groups'),
(1108, 'Available'),
(1109, 'Members'),
(1110, 'Up'),
(1111, 'Down'),
(1112, 'Ring all at once'),
(1113, 'Ring one after another'),
(1114, 'The ring group'),
(1115, 'already exists. Do you want to overwrite it?'),
(1116, 'Please enter the ring group name.'),
(1117, 'Please add at least one member.'),
(1118, 'The ring group could not be saved.'),
(1119, 'The ring group could not be updated.'),
(1120, 'The ring group has been updated.'),
(1121, 'The ring group has been saved.');

-- Queues (frmQueue, cQueue)
INSERT INTO Language_Table VALUES
(1151, 'Queue'),
(1152, 'Name:'),
(1153, 'Process mode:'),
(1154, 'Queue music (*.wav):'),
(1156, 'Active queues'),
(1157, 'Available'),
(1158, 'Members'),
(1159, 'Up'),
(1160, 'Down'),
(1161, 'Ring all'),
(1162, 'Fewest calls'),
(1163, 'Random'),
(1164, 'Longest idle'),
(1165, 'Round robin'),
(1166, 'In order'),
(1167, 'Inbound phone number:'),
(1168, 'The queue already exists'),
(1169, 'Do you want to overwrite it?'),
(1170, 'Please enter the queue name.'),
(1171, 'Please choose the queue music file.'),
(1172, 'The queue music file does not exist:'),
(1175, 'Please add at least one member.'),
(1177, 'Save queue'),
(1178, 'New queue'),
(1179, 'Delete queue'),
(1180, 'The queue could not be saved.');

-- Automatic operator (frmAutOperator; the overwrite question is the queue's 1169)
INSERT INTO Language_Table VALUES
(1181, 'Please enter the digit the caller presses.'),
(1182, 'Only the keys 0-9, * and # are allowed.'),
(1183, 'Please choose the extension for this digit.'),
(1184, 'Please enter the automatic operator name.'),
(1185, 'The automatic operator already exists'),
(1186, 'Please choose the wave file that is played to the caller.'),
(1187, 'The wave file does not exist:'),
(1188, 'Please add at least one digit.'),
(1189, 'The automatic operator could not be saved.'),
(1190, 'Do you want to delete the automatic operator');

-- License page (frmLicense, frmMainForm)
INSERT INTO Language_Table VALUES
(1251, 'License'),
(1252, 'License'),
(1253, 'Client code'),
(1254, 'Name'),
(1255, 'Address'),
(1256, 'Zip code / Town'),
(1257, 'Simultaneous calls'),
(1258, 'License type'),
(1259, 'License key');

-- Trial and registration (frmStart, mLicense)
INSERT INTO Language_Table VALUES
(1301, 'The trial period has ended or could not be checked. The PBX must be registered.'),
(1302, 'To obtain a license please contact:'),
(1303, 'The PBX could not be registered.'),
(1304, 'You can use this trial version for another'),
(1305, 'days.'),
(1306, 'The key file is not valid.');

-- Activation (frmRegister, cRegisterClient)
INSERT INTO Language_Table VALUES
(1331, 'Please enter a valid registration key.'),
(1332, 'No connection to the registration server.'),
(1333, 'The PBX has been activated.'),
(1334, 'The PBX is activated.'),
(1335, 'The activation could not be verified.'),
(1336, 'This registration key has no activations left.'),
(1337, 'The activation could not be completed.'),
(1338, 'Please check the network connection and try again.'),
(1339, 'If the problem persists, please contact support.'),
(1340, 'The registration key was not accepted.'),
(1341, 'Please check the key you entered.'),
(1342, 'Connected to the registration server.'),
(1343, 'The registration key'),
(1344, 'is not valid.');

-- Direct PBX (frmDirectPBX)
INSERT INTO Language_Table VALUES
(1401, 'Save remote PBX'),
(1402, 'New remote PBX'),
(1403, 'Delete remote PBX'),
(1404, 'This remote PBX already exists. Do you want to update it?'),
(1405, 'Please enter the PBX name.'),
(1406, 'Please enter the authorized user.'),
(1407, 'Please enter the password.'),
(1408, 'Please enter the domain/realm.'),
(1409, 'Do you want to add the new remote PBX?'),
(1410, 'Do you want to delete the remote PBX');

-- Gateways / ATA (frmGatewayList, frmGatewayMain, frmAddEditGateway, frmGatewayConfig, cGatewayConfig)
INSERT INTO Language_Table VALUES
(1451, 'Save the gateway?'),
(1452, 'This gateway already exists. Do you want to update it?'),
(1453, 'Delete gateway'),
(1454, 'Gateway / ATA ID:'),
(1455, 'Gateway / ATA name:'),
(1456, 'Phone number:'),
(1457, 'Authorized user:'),
(1458, 'Password:'),
(1459, 'Gateway / ATA IP / FQDN:'),
(1460, 'Register gateway'),
(1461, 'Codec configuration'),
(1462, 'Enabled codecs'),
(1463, 'Disabled codecs'),
(1464, 'New gateway'),
(1465, 'Please enter the gateway ID.'),
(1466, 'Please enter the gateway name.'),
(1467, 'Please enter the authorized user.'),
(1468, 'Please enter the password.'),
(1469, 'Please enter the gateway IP address or FQDN.'),
(1470, 'Please enable at least one codec.'),
(1491, 'Gateway / ATA'),
(1492, 'Incoming calls'),
(1501, 'Edit gateway'),
(1502, 'New gateway'),
(1503, 'Delete gateway'),
(1504, 'Reg.'),
(1505, 'Name'),
(1506, 'Phone number'),
(1507, 'Destination'),
(1508, 'Please select a gateway first.'),
(1509, 'The gateway could not be saved.'),
(1510, 'The gateway could not be updated.'),
(1511, 'The gateway has been updated.'),
(1512, 'The gateway has been saved.'),
(1513, 'Reject the call'),
(1514, 'Ring group'),
(1515, 'Connect to extension'),
(1516, 'Put in queue'),
(1517, 'Automatic operator'),
(1518, 'The gateway has been deleted.'),
(1520, 'The gateway could not be deleted.'),
(1521, 'There are no extensions yet. Please create an extension first.');

COMMIT;
