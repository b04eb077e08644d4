-- ACDDB first-start rows: the supervisor who logs in first (admin / admin; PASSWORD is Base64 as
-- Default.aspx compares it, AGENT_SKILL '999' marks a supervisor, level 1 may use every menu),
-- centre 00 (web.config CURCENTER) with one area, its primary group and two splits, the level
-- names and the monitoring start time. Loaded only into an empty SMC_AGENT_INFO.
-- No SMC_LICENSE_INFO row: the site's licence check stays in force until a licence is entered.

INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, PASSWORD, AREA_CODE, AGENT_LEVEL, AGENT_SKILL, USE_CHK, AGENT_LEVEL1, AGENT_LEVEL2, REMARK)
VALUES ('00', 'admin', 'Administrator', 'YWRtaW4=', 'A1', '1', '999', 'Y', 'Y', 'Y', 'first supervisor');

INSERT INTO SMC_AREA_CODE_INFO (CENTER_ID, AREA_CODE, AREA_NAME, REMARK) VALUES ('00', 'A1', 'Centre', '');

INSERT INTO SMC_AGENT_GROUP_INFO (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, USE_CHK, IO_TYPE)
VALUES ('00', 'A1', 'P1100', '*****', 'Service', 'Y', 'I');
INSERT INTO SMC_AGENT_GROUP_INFO (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, USE_CHK, IO_TYPE,
  ACD_PORT_WAIT_TERM, DEFAULT_WRAPUP_TIME, BASE_WAIT_CALL_CNT, RESULT_WRITE, SHORT_SERVICE_TIME, WAIT_MAX_QUEUE_TIME, WAIT_STATE)
VALUES ('00', 'A1', 'P1100', 'S1110', 'Inbound', 'Y', 'I', 30, 10, '-1', 'N', 0, 120, 'N'),
       ('00', 'A1', 'P1100', 'S1120', 'Outbound', 'Y', 'O', 30, 10, '-1', 'N', 0, 120, 'N');
-- The IVR queue overflow group (System Parameters, Queue Message Setup): SECOND_GID 00000, keyed by zeros as the
-- site names it to the CTI server; its area is none of the centre's, so no tree lists it.
INSERT INTO SMC_AGENT_GROUP_INFO (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, USE_CHK, WAIT_STATE, WAIT_MAX_QUEUE_TIME, TABLE_ID)
VALUES ('00', '00', '00000', '00000', 'IVR Group', 'N', 'N', 120, 'V');

INSERT INTO SMC_AGENT_LEVEL (LEVEL_TYPE, LEVEL_CODE, LEVEL_NAME, REMARK) VALUES
  ('0', '1', 'Skill 1', ''), ('0', '5', 'Skill 5', ''), ('0', '9', 'Skill 9', ''),
  ('1', '1', 'Level 1', ''), ('1', '2', 'Level 2', ''), ('1', '3', 'Level 3', ''), ('1', '4', 'Level 4', '');

INSERT INTO SMC_ENV (STARTTIME, WBT) VALUES ('000000', '1');

-- The agent features whose change each security level may allow (ConEnv_SecuLevel); none allowed yet.
INSERT INTO SMC_AGENT_SECULEVEL (FUNC_CODE, FUNC_DESC) VALUES
  ('001', 'Auto Answer'), ('002', 'Auto Answer Delay'), ('003', 'Wrap-up Time'), ('004', 'Wrap-up Auto End'),
  ('005', 'Extend Wrap-up'), ('006', 'No-Answer Action'), ('007', 'DND'), ('008', 'Split Login'),
  ('009', 'Server Address'), ('010', 'Login ID'), ('011', 'Agent Station'), ('012', 'Assign Completion Code'),
  ('013', 'Cancel Completion Code'), ('014', 'Split Statistics'), ('015', 'Agent Statistics');

-- System parameters (ICR_Info): each keyword the page lists, off until set; DEFAULTGROUP (centre, area, group, split
-- joined) names the first split, where calls go that no routing takes.
INSERT INTO SMC_INI (CENTER_ID, SECTION, KEYWORD, USECHK, VALUE, REMARK) VALUES
  ('00', 'ICDINFO', 'AUTOANSWER', 'N', '1000', ''),
  ('00', 'BREAKINFO', 'BREAKTYPE1', 'Y', '1', 'Break 1'), ('00', 'BREAKINFO', 'BREAKTYPE2', 'Y', '2', 'Break 2'),
  ('00', 'BREAKINFO', 'BREAKTYPE3', 'N', '3', ''), ('00', 'BREAKINFO', 'BREAKTYPE4', 'N', '4', ''),
  ('00', 'BREAKINFO', 'BREAKTYPE5', 'N', '5', ''), ('00', 'BREAKINFO', 'BREAKTYPE6', 'N', '6', ''),
  ('00', 'BREAKINFO', 'BREAKTYPE7', 'N', '7', ''), ('00', 'BREAKINFO', 'BREAKTYPE8', 'N', '8', ''),
  ('00', 'ICDINFO', 'DEFAULTGROUP', 'Y', '00A1P1100S1110', 'A1:P1100:S1110'),
  ('00', 'IPADDRESS', 'EMERGENCYRECORD', 'N', '-', ''),
  ('00', 'ICDINFO', 'VIPCUSTLEVEL', 'N', '1', ''),
  ('00', 'ICDINFO', 'SUPERVISOR_NUM', 'N', '0', '');
