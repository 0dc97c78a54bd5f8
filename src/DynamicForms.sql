-- The module's install script (MariaDB). DNN's installer replaces {databaseOwner} and
-- {objectQualifier}. Procedure parameters follow the order of the provider's calls and carry a
-- p_ prefix so that they never shadow a column.

-- Questions: a module's form fields. A question with Inactive set lies in the recycle bin.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_Question (
  DynamicQuestionID CHAR(36), PortalID INT, ModuleID INT, Question TEXT, HelpText TEXT,
  QuestionType TEXT, IsRequired INT, DNNField INT, UserViewable INT, OptionType TEXT,
  OptionType2 TEXT, SortOrder INT, Inactive INT, ExampleText TEXT, RequiredFieldText TEXT,
  DefaultValue TEXT, ShortFieldName TEXT, MaxLength INT, UseSQL INT, SQLText TEXT,
  JavaValidation TEXT, IsReadOnly INT, IsHidden INT, TextboxLength INT, PullInQuery INT,
  PushToQuery INT, PullInSession INT, PushToSession INT, QuestionHeader TEXT, QuestionFooter TEXT,
  UseRegularExpression INT, RegularExpression TEXT, RegularExpressionText TEXT,
  RegularExpressionError TEXT, HiddenUntilEvent INT, RequiredFieldError TEXT,
  CompareValidatorQuestionID CHAR(36), CompareValidatorText TEXT, CompareValidatorError TEXT,
  IsSameLine INT, LabelClass TEXT, FieldClass TEXT, FieldLabelSameLine INT, HideFieldLabel INT,
  ColSpan INT, RowSpan INT, ShowHelpAsPopUpText INT, PopUpTextWidth TEXT, PullInCookie INT,
  PushToCookie INT, HideFromResults INT, NoSave INT, HideOrShow INT, EncryptDecryptData INT,
  MaskedEdit TEXT, OptionType3 TEXT, EnableSQLValidation INT, SQLValidation TEXT,
  SQLValidationError TEXT, IsSameCell INT, RoleGroupID INT, OptionType4 TEXT, OptionType5 TEXT,
  PRIMARY KEY (DynamicQuestionID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicQuestion(
  p_DynamicQuestionID CHAR(36), p_PortalID INT, p_ModuleID INT, p_Question TEXT, p_HelpText TEXT,
  p_QuestionType TEXT, p_IsRequired INT, p_DNNField INT, p_UserViewable INT, p_OptionType TEXT,
  p_OptionType2 TEXT, p_SortOrder INT, p_ExampleText TEXT, p_RequiredFieldText TEXT,
  p_DefaultValue TEXT, p_ShortFieldName TEXT, p_MaxLength INT, p_UseSQL INT, p_SQLText TEXT,
  p_JavaValidation TEXT, p_IsReadOnly INT, p_IsHidden INT, p_TextboxLength INT, p_PullInQuery INT,
  p_PushToQuery INT, p_PullInSession INT, p_PushToSession INT, p_QuestionHeader TEXT,
  p_QuestionFooter TEXT, p_UseRegularExpression INT, p_RegularExpression TEXT,
  p_RegularExpressionText TEXT, p_RegularExpressionError TEXT, p_HiddenUntilEvent INT,
  p_RequiredFieldError TEXT, p_CompareValidatorQuestionID CHAR(36), p_CompareValidatorText TEXT,
  p_CompareValidatorError TEXT, p_IsSameLine INT, p_LabelClass TEXT, p_FieldClass TEXT,
  p_FieldLabelSameLine INT, p_HideFieldLabel INT, p_ColSpan INT, p_RowSpan INT,
  p_ShowHelpAsPopUpText INT, p_PopUpTextWidth TEXT, p_PullInCookie INT, p_PushToCookie INT,
  p_HideFromResults INT, p_NoSave INT, p_HideOrShow INT, p_EncryptDecryptData INT,
  p_MaskedEdit TEXT, p_OptionType3 TEXT, p_EnableSQLValidation INT, p_SQLValidation TEXT,
  p_SQLValidationError TEXT, p_IsSameCell INT, p_RoleGroupID INT, p_OptionType4 TEXT,
  p_OptionType5 TEXT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_Question VALUES (
  p_DynamicQuestionID, p_PortalID, p_ModuleID, p_Question, p_HelpText, p_QuestionType,
  p_IsRequired, p_DNNField, p_UserViewable, p_OptionType, p_OptionType2, p_SortOrder, 0,
  p_ExampleText, p_RequiredFieldText, p_DefaultValue, p_ShortFieldName, p_MaxLength, p_UseSQL,
  p_SQLText, p_JavaValidation, p_IsReadOnly, p_IsHidden, p_TextboxLength, p_PullInQuery,
  p_PushToQuery, p_PullInSession, p_PushToSession, p_QuestionHeader, p_QuestionFooter,
  p_UseRegularExpression, p_RegularExpression, p_RegularExpressionText, p_RegularExpressionError,
  p_HiddenUntilEvent, p_RequiredFieldError, p_CompareValidatorQuestionID, p_CompareValidatorText,
  p_CompareValidatorError, p_IsSameLine, p_LabelClass, p_FieldClass, p_FieldLabelSameLine,
  p_HideFieldLabel, p_ColSpan, p_RowSpan, p_ShowHelpAsPopUpText, p_PopUpTextWidth, p_PullInCookie,
  p_PushToCookie, p_HideFromResults, p_NoSave, p_HideOrShow, p_EncryptDecryptData, p_MaskedEdit,
  p_OptionType3, p_EnableSQLValidation, p_SQLValidation, p_SQLValidationError, p_IsSameCell,
  p_RoleGroupID, p_OptionType4, p_OptionType5);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicquestion(
  p_DynamicQuestionID CHAR(36), p_PortalID INT, p_ModuleID INT, p_Question TEXT, p_HelpText TEXT,
  p_QuestionType TEXT, p_IsRequired INT, p_DNNField INT, p_UserViewable INT, p_OptionType TEXT,
  p_OptionType2 TEXT, p_SortOrder INT, p_Inactive INT, p_ExampleText TEXT,
  p_RequiredFieldText TEXT, p_DefaultValue TEXT, p_ShortFieldName TEXT, p_MaxLength INT,
  p_UseSQL INT, p_SQLText TEXT, p_JavaValidation TEXT, p_IsReadOnly INT, p_IsHidden INT,
  p_TextboxLength INT, p_PullInQuery INT, p_PushToQuery INT, p_PullInSession INT,
  p_PushToSession INT, p_QuestionHeader TEXT, p_QuestionFooter TEXT, p_UseRegularExpression INT,
  p_RegularExpression TEXT, p_RegularExpressionText TEXT, p_RegularExpressionError TEXT,
  p_HiddenUntilEvent INT, p_RequiredFieldError TEXT, p_CompareValidatorQuestionID CHAR(36),
  p_CompareValidatorText TEXT, p_CompareValidatorError TEXT, p_IsSameLine INT, p_LabelClass TEXT,
  p_FieldClass TEXT, p_FieldLabelSameLine INT, p_HideFieldLabel INT, p_ColSpan INT, p_RowSpan INT,
  p_ShowHelpAsPopUpText INT, p_PopUpTextWidth TEXT, p_PullInCookie INT, p_PushToCookie INT,
  p_HideFromResults INT, p_NoSave INT, p_HideOrShow INT, p_EncryptDecryptData INT,
  p_MaskedEdit TEXT, p_OptionType3 TEXT, p_EnableSQLValidation INT, p_SQLValidation TEXT,
  p_SQLValidationError TEXT, p_IsSameCell INT, p_RoleGroupID INT, p_OptionType4 TEXT,
  p_OptionType5 TEXT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_Question SET
  PortalID = p_PortalID, ModuleID = p_ModuleID, Question = p_Question, HelpText = p_HelpText,
  QuestionType = p_QuestionType, IsRequired = p_IsRequired, DNNField = p_DNNField,
  UserViewable = p_UserViewable, OptionType = p_OptionType, OptionType2 = p_OptionType2,
  SortOrder = p_SortOrder, Inactive = p_Inactive, ExampleText = p_ExampleText,
  RequiredFieldText = p_RequiredFieldText, DefaultValue = p_DefaultValue,
  ShortFieldName = p_ShortFieldName, MaxLength = p_MaxLength, UseSQL = p_UseSQL,
  SQLText = p_SQLText, JavaValidation = p_JavaValidation, IsReadOnly = p_IsReadOnly,
  IsHidden = p_IsHidden, TextboxLength = p_TextboxLength, PullInQuery = p_PullInQuery,
  PushToQuery = p_PushToQuery, PullInSession = p_PullInSession, PushToSession = p_PushToSession,
  QuestionHeader = p_QuestionHeader, QuestionFooter = p_QuestionFooter,
  UseRegularExpression = p_UseRegularExpression, RegularExpression = p_RegularExpression,
  RegularExpressionText = p_RegularExpressionText,
  RegularExpressionError = p_RegularExpressionError, HiddenUntilEvent = p_HiddenUntilEvent,
  RequiredFieldError = p_RequiredFieldError,
  CompareValidatorQuestionID = p_CompareValidatorQuestionID,
  CompareValidatorText = p_CompareValidatorText, CompareValidatorError = p_CompareValidatorError,
  IsSameLine = p_IsSameLine, LabelClass = p_LabelClass, FieldClass = p_FieldClass,
  FieldLabelSameLine = p_FieldLabelSameLine, HideFieldLabel = p_HideFieldLabel,
  ColSpan = p_ColSpan, RowSpan = p_RowSpan, ShowHelpAsPopUpText = p_ShowHelpAsPopUpText,
  PopUpTextWidth = p_PopUpTextWidth, PullInCookie = p_PullInCookie, PushToCookie = p_PushToCookie,
  HideFromResults = p_HideFromResults, NoSave = p_NoSave, HideOrShow = p_HideOrShow,
  EncryptDecryptData = p_EncryptDecryptData, MaskedEdit = p_MaskedEdit,
  OptionType3 = p_OptionType3, EnableSQLValidation = p_EnableSQLValidation,
  SQLValidation = p_SQLValidation, SQLValidationError = p_SQLValidationError,
  IsSameCell = p_IsSameCell, RoleGroupID = p_RoleGroupID, OptionType4 = p_OptionType4,
  OptionType5 = p_OptionType5
WHERE DynamicQuestionID = p_DynamicQuestionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestion(p_DynamicQuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE DynamicQuestionID = p_DynamicQuestionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionFromShortFieldName(p_ShortFieldName TEXT, p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ShortFieldName = p_ShortFieldName AND ModuleID = p_ModuleID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionsByModuleID(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND Inactive = 0 ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionsByModuleIDForPanel(p_ModuleID INT, p_StartSortOrder INT, p_EndSortOrder INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND Inactive = 0
  AND SortOrder BETWEEN p_StartSortOrder AND p_EndSortOrder ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionsByModuleIDAndQuestionType(p_ModuleID INT, p_QuestionType TEXT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND Inactive = 0
  AND QuestionType = p_QuestionType ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionsWithClientValidation(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND Inactive = 0
  AND JavaValidation <> '' ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetMaxSortOrder(p_ModuleID INT)
SELECT IFNULL(MAX(SortOrder), 0) FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID;

-- Question options: the choices of a list, radio or check-box question.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_QuestionOption (
  QuestionOptionID CHAR(36), QuestionID CHAR(36), QuestionOption TEXT, QuestionOptionValue TEXT,
  SortOrder INT, Inactive INT, IsGridColumn INT, IsSelectedColumn INT, FieldType TEXT, ListName TEXT,
  PRIMARY KEY (QuestionOptionID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicQuestionOption(
  p_QuestionID CHAR(36), p_QuestionOption TEXT, p_QuestionOptionValue TEXT, p_SortOrder INT,
  p_IsGridColumn INT, p_IsSelectedColumn INT, p_FieldType TEXT, p_ListName TEXT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_QuestionOption VALUES (UUID(), p_QuestionID,
  p_QuestionOption, p_QuestionOptionValue, p_SortOrder, 0, p_IsGridColumn, p_IsSelectedColumn, p_FieldType, p_ListName);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicQuestionOption(
  p_QuestionOptionID CHAR(36), p_QuestionID CHAR(36), p_QuestionOption TEXT, p_QuestionOptionValue TEXT,
  p_SortOrder INT, p_Inactive INT, p_IsGridColumn INT, p_IsSelectedColumn INT, p_FieldType TEXT, p_ListName TEXT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_QuestionOption SET QuestionID = p_QuestionID,
  QuestionOption = p_QuestionOption, QuestionOptionValue = p_QuestionOptionValue, SortOrder = p_SortOrder,
  Inactive = p_Inactive, IsGridColumn = p_IsGridColumn, IsSelectedColumn = p_IsSelectedColumn,
  FieldType = p_FieldType, ListName = p_ListName
WHERE QuestionOptionID = p_QuestionOptionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionOption(p_QuestionOptionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionOption WHERE QuestionOptionID = p_QuestionOptionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionOptionsByQuestionID(p_QuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionOption
WHERE QuestionID = p_QuestionID AND Inactive = 0 ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionOptionsForGridColumnsByQuestionID(p_QuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionOption
WHERE QuestionID = p_QuestionID AND Inactive = 0 AND IsGridColumn = 1 ORDER BY SortOrder;

-- Roles from which a question is hidden.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_QuestionHiddenRole (
  DynamicQuestionRoleID CHAR(36), DynamicQuestionID CHAR(36), RoleName TEXT, RoleID INT, InActive INT,
  PRIMARY KEY (DynamicQuestionRoleID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicQuestionHiddeneRole(
  p_DynamicQuestionID CHAR(36), p_RoleName TEXT, p_RoleID INT, p_InActive INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_QuestionHiddenRole
VALUES (UUID(), p_DynamicQuestionID, p_RoleName, p_RoleID, p_InActive);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicQuestionHiddenRole(
  p_DynamicQuestionRoleID CHAR(36), p_DynamicQuestionID CHAR(36), p_RoleName TEXT, p_RoleID INT, p_InActive INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_QuestionHiddenRole SET DynamicQuestionID = p_DynamicQuestionID,
  RoleName = p_RoleName, RoleID = p_RoleID, InActive = p_InActive
WHERE DynamicQuestionRoleID = p_DynamicQuestionRoleID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionHiddenRole(p_DynamicQuestionID CHAR(36), p_RoleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionHiddenRole
WHERE DynamicQuestionID = p_DynamicQuestionID AND RoleID = p_RoleID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicHiddenRolesForQuestions(p_DynamicQuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionHiddenRole
WHERE DynamicQuestionID = p_DynamicQuestionID AND InActive = 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicHiddenRolesForQuestionsByModuleID(p_ModuleID INT)
SELECT r.* FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionHiddenRole r
JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = r.DynamicQuestionID
WHERE q.ModuleID = p_ModuleID AND r.InActive = 0;

-- Wizard fields: the preset fields offered when a form is built. No call adds any.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_WizardField (
  DynamicWizardID CHAR(36), Question TEXT, QuestionType TEXT, ShortFieldName TEXT,
  PRIMARY KEY (DynamicWizardID)
);

INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_WizardField VALUES
  (UUID(), 'First Name', 'TextBox', 'FirstName'), (UUID(), 'Last Name', 'TextBox', 'LastName'),
  (UUID(), 'E-mail Address', 'TextBox', 'Email'), (UUID(), 'Comments', 'TextArea', 'Comments');

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetWizardField(p_DynamicWizardID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_WizardField WHERE DynamicWizardID = p_DynamicWizardID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetWizardFields()
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_WizardField ORDER BY Question;

-- Responses: one answer to one question within one submission (UniqueResponseID).
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_Response (
  DynamicResponseID CHAR(36), QuestionID CHAR(36), Response TEXT, ResponseText TEXT, UserID INT,
  UniqueResponseID CHAR(36), SaveForLater INT, ResponseDateTime DATETIME,
  PRIMARY KEY (DynamicResponseID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicResponse(p_QuestionID CHAR(36), p_Response TEXT,
  p_ResponseText TEXT, p_UserID INT, p_UniqueResponseID CHAR(36), p_SaveForLater INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_Response VALUES (UUID(), p_QuestionID, p_Response,
  p_ResponseText, p_UserID, p_UniqueResponseID, p_SaveForLater, NOW());

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicResponse(p_DynamicResponseID CHAR(36),
  p_QuestionID CHAR(36), p_Response TEXT, p_ResponseText TEXT, p_UserID INT, p_UniqueResponseID CHAR(36), p_SaveForLater INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_Response SET QuestionID = p_QuestionID, Response = p_Response,
  ResponseText = p_ResponseText, UserID = p_UserID, UniqueResponseID = p_UniqueResponseID,
  SaveForLater = p_SaveForLater, ResponseDateTime = NOW()
WHERE DynamicResponseID = p_DynamicResponseID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_DeleteCheckBoxResponseByUserID(p_UserID INT)
DELETE r FROM {databaseOwner}{objectQualifier}DynamicForms_Response r
JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = r.QuestionID
WHERE r.UserID = p_UserID AND q.QuestionType = 'CheckBox';

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicResponseByModuleID(p_ModuleID INT, p_SaveForLater INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Response r
JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = r.QuestionID
WHERE q.ModuleID = p_ModuleID AND r.SaveForLater = p_SaveForLater ORDER BY r.UniqueResponseID, q.SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicResponseByModuleIDWSearch(p_ModuleID INT,
  p_Search TEXT, p_DynamicQuestionID CHAR(36), p_SaveForLater INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Response r
JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = r.QuestionID
WHERE q.ModuleID = p_ModuleID AND r.SaveForLater = p_SaveForLater AND r.UniqueResponseID IN (
  SELECT UniqueResponseID FROM {databaseOwner}{objectQualifier}DynamicForms_Response
  WHERE QuestionID = p_DynamicQuestionID AND Response LIKE CONCAT('%', p_Search, '%'))
ORDER BY r.UniqueResponseID, q.SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionResponsesByUniqueResponseID(p_UniqueResponseID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Response r
JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = r.QuestionID
WHERE r.UniqueResponseID = p_UniqueResponseID ORDER BY q.SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionResponsesUniqueIDAndSummaryField(
  p_UniqueResponseID CHAR(36), p_QuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Response
WHERE UniqueResponseID = p_UniqueResponseID AND QuestionID = p_QuestionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicResponseByResponseID(p_DynamicResponseID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Response WHERE DynamicResponseID = p_DynamicResponseID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_DeleteDynamicQuestionResponsesByUniqueResponseID(p_UniqueResponseID CHAR(36))
DELETE FROM {databaseOwner}{objectQualifier}DynamicForms_Response WHERE UniqueResponseID = p_UniqueResponseID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicResponseByUserID(p_QuestionID CHAR(36), p_UserID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Response WHERE QuestionID = p_QuestionID AND UserID = p_UserID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_PurgeFormResponses(p_ModuleID INT)
DELETE r FROM {databaseOwner}{objectQualifier}DynamicForms_Response r
JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = r.QuestionID
WHERE q.ModuleID = p_ModuleID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_LimitQuestionByParamID(p_DynamicQuestionID CHAR(36), p_Param1 CHAR(36))
SELECT COUNT(*) FROM {databaseOwner}{objectQualifier}DynamicForms_Response
WHERE QuestionID = p_DynamicQuestionID AND Response = p_Param1;

-- Blacklisted responses: answers a module refuses.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_BlackList (
  DynamicBlackListID CHAR(36), BlackListResponse TEXT, ModuleID INT, InActive INT,
  PRIMARY KEY (DynamicBlackListID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetBlackListedResponsesByModule(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_BlackList WHERE ModuleID = p_ModuleID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetBlackListedResponseByID(p_DynamicBlackListID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_BlackList WHERE DynamicBlackListID = p_DynamicBlackListID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetBlackListedResponse(p_ModuleID INT, p_Response TEXT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_BlackList
WHERE ModuleID = p_ModuleID AND BlackListResponse = p_Response AND InActive = 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddBlackListResponse(p_BlackListResponse TEXT, p_ModuleID INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_BlackList VALUES (UUID(), p_BlackListResponse, p_ModuleID, 0);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateBlackListResponse(p_DynamicBlackListID CHAR(36),
  p_BlackListResponse TEXT, p_ModuleID INT, p_InActive INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_BlackList
SET BlackListResponse = p_BlackListResponse, ModuleID = p_ModuleID, InActive = p_InActive
WHERE DynamicBlackListID = p_DynamicBlackListID;

-- The results template: one per module.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_ResultsTemplate (
  Template TEXT, ModuleID INT, PortalID INT,
  PRIMARY KEY (ModuleID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicResultsTemplateInfo(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_ResultsTemplate WHERE ModuleID = p_ModuleID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicResultsTemplateInfo(p_Template TEXT, p_ModuleID INT, p_PortalID INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_ResultsTemplate VALUES (p_Template, p_ModuleID, p_PortalID);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicResultsTemplateInfo(p_Template TEXT, p_ModuleID INT, p_PortalID INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_ResultsTemplate SET Template = p_Template, PortalID = p_PortalID
WHERE ModuleID = p_ModuleID;

-- Form events: what a form does on submit (e-mail, redirect, role, SQL, PDF and so on).
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_Event (
  DynamicEventID CHAR(36), EventName TEXT, EventType TEXT, DynamicQuestionID CHAR(36),
  DynamicResponse TEXT, DNNRole INT, DynamicRedirection TEXT, DynamicSQL TEXT,
  DynamicEmailMessage TEXT, DynamicEmailFrom TEXT, DynamicEmailTo TEXT, DynamicEmailSubject TEXT,
  ModuleID INT, PortalID INT, InActive INT, FireEventParameter INT, DynamicEmailCC TEXT,
  DynamicEmailBCC TEXT, DynamicEmailPriority TEXT, FileAttachment TEXT, SortOrder INT,
  DynamicEmailFromName TEXT, DynamicEmailEncoding TEXT, DynamicSQLConnection TEXT,
  RoleEventType INT, RoleSetExpiryDate TEXT, PDFHeader TEXT, PDFFooter TEXT, PDFDesc TEXT,
  PDFTemplate TEXT, PDFShowPages BOOLEAN, IsCondition INT, EmailFormat INT, OptionalConfig1 TEXT,
  OptionalConfig2 TEXT, OptionalConfig3 TEXT, OptionalConfig4 TEXT,
  PRIMARY KEY (DynamicEventID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicEvent(
  p_DynamicEventID CHAR(36), p_EventName TEXT, p_EventType TEXT, p_DynamicQuestionID CHAR(36),
  p_DynamicResponse TEXT, p_DNNRole INT, p_DynamicRedirection TEXT, p_DynamicSQL TEXT,
  p_DynamicEmailMessage TEXT, p_DynamicEmailFrom TEXT, p_DynamicEmailTo TEXT,
  p_DynamicEmailSubject TEXT, p_ModuleID INT, p_PortalID INT, p_InActive INT,
  p_FireEventParameter INT, p_DynamicEmailCC TEXT, p_DynamicEmailBCC TEXT,
  p_DynamicEmailPriority TEXT, p_FileAttachment TEXT, p_SortOrder INT, p_DynamicEmailFromName TEXT,
  p_DynamicEmailEncoding TEXT, p_DynamicSQLConnection TEXT, p_RoleEventType INT,
  p_RoleSetExpiryDate TEXT, p_PDFHeader TEXT, p_PDFFooter TEXT, p_PDFDesc TEXT, p_PDFTemplate TEXT,
  p_PDFShowPages BOOLEAN, p_IsCondition INT, p_EmailFormat INT, p_OptionalConfig1 TEXT,
  p_OptionalConfig2 TEXT, p_OptionalConfig3 TEXT, p_OptionalConfig4 TEXT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_Event VALUES (
  p_DynamicEventID, p_EventName, p_EventType, p_DynamicQuestionID, p_DynamicResponse, p_DNNRole,
  p_DynamicRedirection, p_DynamicSQL, p_DynamicEmailMessage, p_DynamicEmailFrom, p_DynamicEmailTo,
  p_DynamicEmailSubject, p_ModuleID, p_PortalID, p_InActive, p_FireEventParameter,
  p_DynamicEmailCC, p_DynamicEmailBCC, p_DynamicEmailPriority, p_FileAttachment, p_SortOrder,
  p_DynamicEmailFromName, p_DynamicEmailEncoding, p_DynamicSQLConnection, p_RoleEventType,
  p_RoleSetExpiryDate, p_PDFHeader, p_PDFFooter, p_PDFDesc, p_PDFTemplate, p_PDFShowPages,
  p_IsCondition, p_EmailFormat, p_OptionalConfig1, p_OptionalConfig2, p_OptionalConfig3,
  p_OptionalConfig4);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicEvent(
  p_DynamicEventID CHAR(36), p_EventName TEXT, p_EventType TEXT, p_DynamicQuestionID CHAR(36),
  p_DynamicResponse TEXT, p_DNNRole INT, p_DynamicRedirection TEXT, p_DynamicSQL TEXT,
  p_DynamicEmailMessage TEXT, p_DynamicEmailFrom TEXT, p_DynamicEmailTo TEXT,
  p_DynamicEmailSubject TEXT, p_ModuleID INT, p_PortalID INT, p_InActive INT,
  p_FireEventParameter INT, p_DynamicEmailCC TEXT, p_DynamicEmailBCC TEXT,
  p_DynamicEmailPriority TEXT, p_FileAttachment TEXT, p_SortOrder INT, p_DynamicEmailFromName TEXT,
  p_DynamicEmailEncoding TEXT, p_DynamicSQLConnection TEXT, p_RoleEventType INT,
  p_RoleSetExpiryDate TEXT, p_PDFHeader TEXT, p_PDFFooter TEXT, p_PDFDesc TEXT, p_PDFTemplate TEXT,
  p_PDFShowPages BOOLEAN, p_IsCondition INT, p_EmailFormat INT, p_OptionalConfig1 TEXT,
  p_OptionalConfig2 TEXT, p_OptionalConfig3 TEXT, p_OptionalConfig4 TEXT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_Event SET
  EventName = p_EventName, EventType = p_EventType, DynamicQuestionID = p_DynamicQuestionID,
  DynamicResponse = p_DynamicResponse, DNNRole = p_DNNRole,
  DynamicRedirection = p_DynamicRedirection, DynamicSQL = p_DynamicSQL,
  DynamicEmailMessage = p_DynamicEmailMessage, DynamicEmailFrom = p_DynamicEmailFrom,
  DynamicEmailTo = p_DynamicEmailTo, DynamicEmailSubject = p_DynamicEmailSubject,
  ModuleID = p_ModuleID, PortalID = p_PortalID, InActive = p_InActive,
  FireEventParameter = p_FireEventParameter, DynamicEmailCC = p_DynamicEmailCC,
  DynamicEmailBCC = p_DynamicEmailBCC, DynamicEmailPriority = p_DynamicEmailPriority,
  FileAttachment = p_FileAttachment, SortOrder = p_SortOrder,
  DynamicEmailFromName = p_DynamicEmailFromName, DynamicEmailEncoding = p_DynamicEmailEncoding,
  DynamicSQLConnection = p_DynamicSQLConnection, RoleEventType = p_RoleEventType,
  RoleSetExpiryDate = p_RoleSetExpiryDate, PDFHeader = p_PDFHeader, PDFFooter = p_PDFFooter,
  PDFDesc = p_PDFDesc, PDFTemplate = p_PDFTemplate, PDFShowPages = p_PDFShowPages,
  IsCondition = p_IsCondition, EmailFormat = p_EmailFormat, OptionalConfig1 = p_OptionalConfig1,
  OptionalConfig2 = p_OptionalConfig2, OptionalConfig3 = p_OptionalConfig3,
  OptionalConfig4 = p_OptionalConfig4
WHERE DynamicEventID = p_DynamicEventID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicEvent(p_DynamicEventID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Event WHERE DynamicEventID = p_DynamicEventID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicEventsByModuleID(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Event WHERE ModuleID = p_ModuleID AND InActive = 0 ORDER BY SortOrder;

-- Payment statuses of an event: whether the event runs for a payment status.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_EventPaymentStatus (
  EventPaymentStatusID CHAR(36), DynamicEventID CHAR(36), PaymentStatus TEXT, ExecuteEvent INT, ModuleID INT,
  PRIMARY KEY (EventPaymentStatusID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicEventPaymentStatus(p_EventPaymentStatusID CHAR(36), p_DynamicEventID CHAR(36),
  p_PaymentStatus TEXT, p_ExecuteEvent INT, p_ModuleID INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_EventPaymentStatus
VALUES (p_EventPaymentStatusID, p_DynamicEventID, p_PaymentStatus, p_ExecuteEvent, p_ModuleID);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicEventPaymentStatus(p_EventPaymentStatusID CHAR(36), p_DynamicEventID CHAR(36),
  p_PaymentStatus TEXT, p_ExecuteEvent INT, p_ModuleID INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_EventPaymentStatus SET DynamicEventID = p_DynamicEventID, PaymentStatus = p_PaymentStatus,
  ExecuteEvent = p_ExecuteEvent, ModuleID = p_ModuleID
WHERE EventPaymentStatusID = p_EventPaymentStatusID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicEventPaymentStatus(p_DynamicEventID CHAR(36), p_Status TEXT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_EventPaymentStatus WHERE DynamicEventID = p_DynamicEventID AND PaymentStatus = p_Status;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetAllDynamicEventPaymentStatusByEventID(p_DynamicEventID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_EventPaymentStatus WHERE DynamicEventID = p_DynamicEventID;

-- Question events: when the postback question takes PostBackValue, the affected question changes.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent (
  DynamicQuestionEventID CHAR(36), EventName TEXT, DynamicPostbackQuestionID CHAR(36),
  DynamicAffectedQuestionID CHAR(36), PostBackValue TEXT, AffectedDefaultValue TEXT, QuestionEventType INT,
  InActive INT, UseSQLDefault INT, IsDisabled INT,
  PRIMARY KEY (DynamicQuestionEventID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicQuestionEvent(p_DynamicQuestionEventID CHAR(36), p_EventName TEXT,
  p_DynamicPostbackQuestionID CHAR(36), p_DynamicAffectedQuestionID CHAR(36), p_QuestionEventType INT,
  p_PostBackValue TEXT, p_AffectedDefaultValue TEXT, p_InActive INT, p_UseSQLDefault INT, p_IsDisabled INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent VALUES (p_DynamicQuestionEventID, p_EventName, p_DynamicPostbackQuestionID,
  p_DynamicAffectedQuestionID, p_PostBackValue, p_AffectedDefaultValue, p_QuestionEventType, p_InActive,
  p_UseSQLDefault, p_IsDisabled);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateDynamicQuestionEvent(p_DynamicQuestionEventID CHAR(36), p_EventName TEXT,
  p_DynamicPostbackQuestionID CHAR(36), p_DynamicAffectedQuestionID CHAR(36), p_PostBackValue TEXT,
  p_AffectedDefaultValue TEXT, p_QuestionEventType INT, p_InActive INT, p_UseSQLDefault INT, p_IsDisabled INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent SET EventName = p_EventName, DynamicPostbackQuestionID = p_DynamicPostbackQuestionID,
  DynamicAffectedQuestionID = p_DynamicAffectedQuestionID, PostBackValue = p_PostBackValue,
  AffectedDefaultValue = p_AffectedDefaultValue, QuestionEventType = p_QuestionEventType, InActive = p_InActive,
  UseSQLDefault = p_UseSQLDefault, IsDisabled = p_IsDisabled
WHERE DynamicQuestionEventID = p_DynamicQuestionEventID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventByPostbackQuestion(p_DynamicQuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent WHERE DynamicPostbackQuestionID = p_DynamicQuestionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventByAffectedQuestion(p_DynamicQuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent WHERE DynamicAffectedQuestionID = p_DynamicQuestionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventsByModule(p_ModuleID INT)
SELECT e.* FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent e JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = e.DynamicPostbackQuestionID
WHERE q.ModuleID = p_ModuleID AND e.InActive = 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventsAffectedByModule(p_ModuleID INT)
SELECT e.* FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent e JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = e.DynamicAffectedQuestionID
WHERE q.ModuleID = p_ModuleID AND e.InActive = 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventsByModuleAndType(p_ModuleID INT, p_QuestionEventType INT)
SELECT e.* FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent e JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = e.DynamicPostbackQuestionID
WHERE q.ModuleID = p_ModuleID AND e.InActive = 0 AND e.QuestionEventType = p_QuestionEventType;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventByID(p_DynamicQuestionEventID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent WHERE DynamicQuestionEventID = p_DynamicQuestionEventID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionsAffectedByDefaultValueEvents(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND DynamicQuestionID IN (
  SELECT DynamicAffectedQuestionID FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent WHERE InActive = 0 AND AffectedDefaultValue <> '');

-- The questions that a question event hides.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_QuestionEventHiddenField (DynamicQuestionEventID CHAR(36), DynamicQuestionID CHAR(36));

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddDynamicQuestionEventHiddenField(p_DynamicQuestionEventID CHAR(36), p_DynamicQuestionID CHAR(36))
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_QuestionEventHiddenField VALUES (p_DynamicQuestionEventID, p_DynamicQuestionID);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_DeleteDynamicQuestionHiddenFieldsByEventID(p_DynamicQuestionEventID CHAR(36))
DELETE FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEventHiddenField WHERE DynamicQuestionEventID = p_DynamicQuestionEventID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionHiddenFieldsByEventID(p_DynamicQuestionEventID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEventHiddenField WHERE DynamicQuestionEventID = p_DynamicQuestionEventID;

-- The recycle bin: a module's inactive questions, question events and events.
CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionsByModuleIDInRecycleBin(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND Inactive <> 0 ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicQuestionEventsByModuleIDInRecycleBin(p_ModuleID INT)
SELECT e.* FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent e JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = e.DynamicPostbackQuestionID
WHERE q.ModuleID = p_ModuleID AND e.InActive <> 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicEventsByModuleIDInRecycleBin(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Event WHERE ModuleID = p_ModuleID AND InActive <> 0 ORDER BY SortOrder;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetReycleBinDynamicQuestion(p_DynamicQuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE DynamicQuestionID = p_DynamicQuestionID AND Inactive <> 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetRecycleBinDynamicQuestionEvent(p_DynamicQuestionEventID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent WHERE DynamicQuestionEventID = p_DynamicQuestionEventID AND InActive <> 0;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetRecycleBinDynamicEvent(p_DynamicEventID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_Event WHERE DynamicEventID = p_DynamicEventID AND InActive <> 0;

DELIMITER //
CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_EmptyRecycleBin(p_ModuleID INT)
BEGIN
  DELETE e FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionEvent e JOIN {databaseOwner}{objectQualifier}DynamicForms_Question q ON q.DynamicQuestionID = e.DynamicPostbackQuestionID
  WHERE q.ModuleID = p_ModuleID AND e.InActive <> 0;
  DELETE FROM {databaseOwner}{objectQualifier}DynamicForms_Question WHERE ModuleID = p_ModuleID AND Inactive <> 0;
  DELETE FROM {databaseOwner}{objectQualifier}DynamicForms_Event WHERE ModuleID = p_ModuleID AND InActive <> 0;
END //
DELIMITER ;

-- Opt-in e-mails: a portal's categories, which its administrator enters, the people who opt in,
-- and each person's choice per category.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_OptInCategory (
  OptInCategoryID CHAR(36), PortalID INT, CategoryName TEXT,
  PRIMARY KEY (OptInCategoryID)
);

CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_OptInEmail (
  OptInEmailID CHAR(36), FirstName TEXT, LastName TEXT, EmailAddress TEXT, IsVerified INT,
  PortalID INT,
  PRIMARY KEY (OptInEmailID)
);

CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_OptInCategoryEmail (
  OptInEmailCategoryID CHAR(36), OptInCategoryID CHAR(36), OptIn INT, OptInEmailID CHAR(36),
  PRIMARY KEY (OptInEmailCategoryID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetOptInCategoriesByPortal(p_PortalID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_OptInCategory WHERE PortalID = p_PortalID ORDER BY CategoryName;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetOptInEmailByEmailAddress(p_EmailAddress TEXT, p_PortalID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_OptInEmail WHERE EmailAddress = p_EmailAddress AND PortalID = p_PortalID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetOptInEmailByID(p_OptInEmailID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_OptInEmail WHERE OptInEmailID = p_OptInEmailID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateOptInCategoryEmail(
  p_OptInEmailCategoryID CHAR(36), p_OptInCategoryID CHAR(36), p_OptIn INT, p_OptInEmailID CHAR(36))
UPDATE {databaseOwner}{objectQualifier}DynamicForms_OptInCategoryEmail SET
  OptInCategoryID = p_OptInCategoryID, OptIn = p_OptIn, OptInEmailID = p_OptInEmailID
WHERE OptInEmailCategoryID = p_OptInEmailCategoryID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetOptInCategoriesByEmail(p_EmailAddress TEXT, p_PortalID INT)
SELECT c.*, ce.OptIn FROM {databaseOwner}{objectQualifier}DynamicForms_OptInCategory c LEFT JOIN ({databaseOwner}{objectQualifier}DynamicForms_OptInCategoryEmail ce
  JOIN {databaseOwner}{objectQualifier}DynamicForms_OptInEmail e ON e.OptInEmailID = ce.OptInEmailID AND e.EmailAddress = p_EmailAddress AND e.PortalID = p_PortalID)
  ON ce.OptInCategoryID = c.OptInCategoryID
WHERE c.PortalID = p_PortalID ORDER BY c.CategoryName;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetOptInCategoryEmail(p_EmailAddress TEXT, p_PortalID INT, p_OptInCategoryID CHAR(36))
SELECT ce.* FROM {databaseOwner}{objectQualifier}DynamicForms_OptInCategoryEmail ce JOIN {databaseOwner}{objectQualifier}DynamicForms_OptInEmail e ON e.OptInEmailID = ce.OptInEmailID
WHERE e.EmailAddress = p_EmailAddress AND e.PortalID = p_PortalID AND ce.OptInCategoryID = p_OptInCategoryID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetOptInCategoriesByOptInID(p_OptInEmailID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_OptInCategoryEmail JOIN {databaseOwner}{objectQualifier}DynamicForms_OptInCategory USING (OptInCategoryID)
WHERE OptInEmailID = p_OptInEmailID ORDER BY CategoryName;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateOptInEmail(
  p_OptInEmailID CHAR(36), p_FirstName TEXT, p_LastName TEXT, p_EmailAddress TEXT,
  p_IsVerified INT, p_PortalID INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_OptInEmail SET
  FirstName = p_FirstName, LastName = p_LastName, EmailAddress = p_EmailAddress,
  IsVerified = p_IsVerified, PortalID = p_PortalID
WHERE OptInEmailID = p_OptInEmailID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddOptInCategoryEmail(p_OptInCategoryID CHAR(36), p_OptIn INT, p_OptInEmailID CHAR(36))
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_OptInCategoryEmail VALUES (UUID(), p_OptInCategoryID, p_OptIn, p_OptInEmailID);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddOptInEmail(
  p_FirstName TEXT, p_LastName TEXT, p_EmailAddress TEXT, p_IsVerified INT, p_PortalID INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_OptInEmail VALUES (UUID(),
  p_FirstName, p_LastName, p_EmailAddress, p_IsVerified, p_PortalID);

-- Localization: a form's texts and a question's texts per language.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_FormLocal (
  DynamicFormsLocalizationID CHAR(36), LocalizationLanguage TEXT, ContinueText TEXT,
  FormHeader TEXT, FormFooter TEXT, DisplayAfterMessage TEXT, DisplayAfterMessageSaveForLater TEXT,
  UseSubmitButton INT, SubmitText TEXT, SubmitImage TEXT, ModuleID INT,
  PRIMARY KEY (DynamicFormsLocalizationID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddFormLocal(
  p_LocalizationLanguage TEXT, p_ContinueText TEXT, p_FormHeader TEXT, p_FormFooter TEXT,
  p_DisplayAfterMessage TEXT, p_DisplayAfterMessageSaveForLater TEXT, p_UseSubmitButton INT,
  p_SubmitText TEXT, p_SubmitImage TEXT, p_ModuleID INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_FormLocal VALUES (UUID(),
  p_LocalizationLanguage, p_ContinueText, p_FormHeader, p_FormFooter, p_DisplayAfterMessage,
  p_DisplayAfterMessageSaveForLater, p_UseSubmitButton, p_SubmitText, p_SubmitImage, p_ModuleID);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateFormLocal(
  p_DynamicFormsLocalizationID CHAR(36), p_LocalizationLanguage TEXT, p_ContinueText TEXT,
  p_FormHeader TEXT, p_FormFooter TEXT, p_DisplayAfterMessage TEXT,
  p_DisplayAfterMessageSaveForLater TEXT, p_UseSubmitButton INT, p_SubmitText TEXT,
  p_SubmitImage TEXT, p_ModuleID INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_FormLocal SET
  LocalizationLanguage = p_LocalizationLanguage, ContinueText = p_ContinueText,
  FormHeader = p_FormHeader, FormFooter = p_FormFooter,
  DisplayAfterMessage = p_DisplayAfterMessage,
  DisplayAfterMessageSaveForLater = p_DisplayAfterMessageSaveForLater,
  UseSubmitButton = p_UseSubmitButton, SubmitText = p_SubmitText, SubmitImage = p_SubmitImage,
  ModuleID = p_ModuleID
WHERE DynamicFormsLocalizationID = p_DynamicFormsLocalizationID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetFormLocal(p_Language TEXT, p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_FormLocal WHERE LocalizationLanguage = p_Language AND ModuleID = p_ModuleID;

CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_QuestionLocal (
  QuestionLocalID CHAR(36), DynamicQuestionID CHAR(36), LocalLanguage TEXT, FieldLabel TEXT,
  HelpText TEXT, ExampleText TEXT, RequiredFieldText TEXT, RequiredvalidationText TEXT,
  RegularExpression TEXT, RegularExpressionText TEXT, QuestionHeader TEXT, QuestionFooter TEXT,
  InActive INT,
  PRIMARY KEY (QuestionLocalID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetQuestionLocal(p_Language TEXT, p_DynamicQuestionID CHAR(36))
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_QuestionLocal WHERE LocalLanguage = p_Language AND DynamicQuestionID = p_DynamicQuestionID;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddQuestionLocal(
  p_DynamicQuestionID CHAR(36), p_LocalLanguage TEXT, p_FieldLabel TEXT, p_HelpText TEXT,
  p_ExampleText TEXT, p_RequiredFieldText TEXT, p_RequiredvalidationText TEXT,
  p_RegularExpression TEXT, p_RegularExpressionText TEXT, p_QuestionHeader TEXT,
  p_QuestionFooter TEXT, p_InActive INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_QuestionLocal VALUES (UUID(),
  p_DynamicQuestionID, p_LocalLanguage, p_FieldLabel, p_HelpText, p_ExampleText,
  p_RequiredFieldText, p_RequiredvalidationText, p_RegularExpression, p_RegularExpressionText,
  p_QuestionHeader, p_QuestionFooter, p_InActive);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_UpdateQuestionLocal(
  p_QuestionLocalID CHAR(36), p_DynamicQuestionID CHAR(36), p_LocalLanguage TEXT,
  p_FieldLabel TEXT, p_HelpText TEXT, p_ExampleText TEXT, p_RequiredFieldText TEXT,
  p_RequiredvalidationText TEXT, p_RegularExpression TEXT, p_RegularExpressionText TEXT,
  p_QuestionHeader TEXT, p_QuestionFooter TEXT, p_InActive INT)
UPDATE {databaseOwner}{objectQualifier}DynamicForms_QuestionLocal SET
  DynamicQuestionID = p_DynamicQuestionID, LocalLanguage = p_LocalLanguage,
  FieldLabel = p_FieldLabel, HelpText = p_HelpText, ExampleText = p_ExampleText,
  RequiredFieldText = p_RequiredFieldText, RequiredvalidationText = p_RequiredvalidationText,
  RegularExpression = p_RegularExpression, RegularExpressionText = p_RegularExpressionText,
  QuestionHeader = p_QuestionHeader, QuestionFooter = p_QuestionFooter, InActive = p_InActive
WHERE QuestionLocalID = p_QuestionLocalID;

-- Extended settings: one row per module.
CREATE TABLE {databaseOwner}{objectQualifier}DynamicForms_ExtendedSettings (
  InitialJavaScript TEXT, FormHeader TEXT, FormFooter TEXT, FormDisplayAfter TEXT,
  FormDisplayAfterSaveForLater TEXT, ModuleID INT,
  PRIMARY KEY (ModuleID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_AddUpdateDynamicExtendedSettings(p_InitialJavaScript TEXT, p_FormHeader TEXT,
  p_FormFooter TEXT, p_FormDisplayAfter TEXT, p_FormDisplayAfterSaveForLater TEXT, p_ModuleID INT)
INSERT INTO {databaseOwner}{objectQualifier}DynamicForms_ExtendedSettings VALUES (p_InitialJavaScript, p_FormHeader, p_FormFooter, p_FormDisplayAfter,
  p_FormDisplayAfterSaveForLater, p_ModuleID)
ON DUPLICATE KEY UPDATE InitialJavaScript = p_InitialJavaScript, FormHeader = p_FormHeader,
  FormFooter = p_FormFooter, FormDisplayAfter = p_FormDisplayAfter,
  FormDisplayAfterSaveForLater = p_FormDisplayAfterSaveForLater;

CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_GetDynamicExtendedSettings(p_ModuleID INT)
SELECT * FROM {databaseOwner}{objectQualifier}DynamicForms_ExtendedSettings WHERE ModuleID = p_ModuleID;

-- How many of the portal's users have the e-mail address.
CREATE PROCEDURE {databaseOwner}{objectQualifier}DynamicForms_CheckEmailAddressCount(p_Email TEXT, p_PortalID INT)
SELECT COUNT(*) FROM {databaseOwner}{objectQualifier}Users WHERE Email = p_Email AND PortalID = p_PortalID;
