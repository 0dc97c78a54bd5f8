#Region "Usings"

Imports System
Imports System.Data
Imports Microsoft.ApplicationBlocks.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities

#End Region

''' <summary>
''' This is the SQL Server implementation of the module's DataProvider. Every module procedure
''' is called by name as DatabaseOwner &amp; ObjectQualifier &amp; procedure name. Apart from
''' the free-SQL methods, all calls use the portal's connection string. Readers and scalars come
''' straight from SqlHelper, and this class does no mapping or caching of its own.
''' </summary>
Public Class SqlDataProvider
    Inherits DataProvider

#Region " Private Members "

    ''' <summary>
    ''' This is the name of the provider section read from configuration. The default provider
    ''' listed under it supplies the attributes below.
    ''' </summary>
    Private Const ProviderType As String = "data"

    ''' <summary>
    ''' This field initializer runs before the constructor body, so the provider section is
    ''' already loaded when New reads the default provider from it.
    ''' </summary>
    Private _providerConfiguration As DotNetNuke.Framework.Providers.ProviderConfiguration = DotNetNuke.Framework.Providers.ProviderConfiguration.GetProviderConfiguration(ProviderType)
    ''' <summary>
    ''' Set once in New from Config.GetConnectionString. Every stored-procedure method, and the
    ''' default branch of each free-SQL method, reads it through the ConnectionString property.
    ''' </summary>
    Private _connectionString As String
    ''' <summary>
    ''' Holds the providerPath attribute exactly as read, without the suffix handling that New
    ''' applies to the qualifier and the owner.
    ''' </summary>
    Private _providerPath As String
    ''' <summary>
    ''' After New has run, this is either empty or ends in one underscore. It is the middle piece of
    ''' every procedure name composed below.
    ''' </summary>
    Private _objectQualifier As String
    ''' <summary>
    ''' After New has run, this is either empty or ends in a dot. It is placed first in every
    ''' composed procedure name, ahead of the qualifier.
    ''' </summary>
    Private _databaseOwner As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Runs once per instance and fixes the four values every later call depends on. The instance
    ''' holds no other state, so nothing else has to be set up before any data method is called.
    ''' </summary>
    Public Sub New()

        ' Read the configuration specific information for this provider
        Dim objProvider As DotNetNuke.Framework.Providers.Provider = CType(_providerConfiguration.Providers(_providerConfiguration.DefaultProvider), DotNetNuke.Framework.Providers.Provider)

        ' Read the attributes for this provider

        'Get Connection string from web.config
        _connectionString = Config.GetConnectionString()

        ' The path is stored as configured. Unlike the qualifier and owner below, it gets no
        ' separator appended.
        _providerPath = objProvider.Attributes("providerPath")

        ' The raw qualifier is normalised on the following lines before any procedure name is
        ' built from it, because the methods concatenate it with no separator of their own.
        _objectQualifier = objProvider.Attributes("objectQualifier")
        ' A non-empty qualifier gets a trailing underscore if it lacks one, so "dnn" and
        ' "dnn_" both become "dnn_". An empty qualifier is left empty, so procedure names then
        ' carry no prefix.
        If _objectQualifier <> "" And _objectQualifier.EndsWith("_") = False Then
            ' Only one underscore is appended, and a value that already ends in one is kept as is.
            ' This means normalising can never produce a double underscore.
            _objectQualifier += "_"
        End If

        ' The owner is read from the same provider attributes as the qualifier and is normalised
        ' right after.
        _databaseOwner = objProvider.Attributes("databaseOwner")
        ' The owner gets a trailing dot in the same way, and an empty owner is left empty.
        ' Example: owner "dbo" and qualifier "dnn" give "dbo." & "dnn_" &
        ' "DynamicForms_GetDynamicQuestion" = "dbo.dnn_DynamicForms_GetDynamicQuestion".
        If _databaseOwner <> "" And _databaseOwner.EndsWith(".") = False Then
            ' Appending the dot here lets each method join owner, qualifier and procedure name by
            ' plain concatenation. With an empty owner, the composed name carries no schema part
            ' at all.
            _databaseOwner += "."
        End If

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' These read-only properties expose the values fixed in the constructor. They cannot
    ''' change for the life of the instance, so every call made through one instance uses the
    ''' same connection and name prefix.
    ''' </summary>
    Public ReadOnly Property ConnectionString() As String
        Get
            ' Every stored-procedure method passes this value, so they all run against the same
            ' database. Only the three free-SQL methods can be pointed at a different connection.
            Return _connectionString
        End Get
    End Property

    ''' <summary>
    ''' Returns the providerPath attribute as New stored it, with no normalisation.
    ''' </summary>
    Public ReadOnly Property ProviderPath() As String
        Get
            Return _providerPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the normalised qualifier, so any code that composes its own procedure name gets the
    ''' same empty-or-underscore-terminated prefix the methods here use.
    ''' </summary>
    Public ReadOnly Property ObjectQualifier() As String
        Get
            Return _objectQualifier
        End Get
    End Property

    ''' <summary>
    ''' Returns the normalised owner, empty or ending in a dot, which is exactly what each method
    ''' below prepends to its procedure name.
    ''' </summary>
    Public ReadOnly Property DatabaseOwner() As String
        Get
            Return _databaseOwner
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Runs text that returns no rows. Both optionals can be omitted; in that case the text runs
    ''' through SqlHelper against the portal's database, and the caller gets no result back.
    ''' </summary>
    Public Overrides Sub ExecuteSQL(ByVal strSQL As String, Optional ByVal strAltConnection As String = "", Optional ByVal strDBType As String = "SQL")
        ' Only an empty type or "SQL" selects SQL Server. Any other value is routed to the
        ' Oracle helper. The text in strSQL is sent as command text exactly as given, and this
        ' method adds no parameters to it.
        If strDBType = "" Or strDBType = "SQL" Then
            ' A non-empty alternate string replaces the portal connection for this one call only.
            ' Nothing about it is kept on the instance, so the next call starts from the defaults
            ' again.
            If strAltConnection <> "" Then
                ' ExecuteNonQuery's affected-row count is discarded, so callers cannot learn
                ' how many rows changed.
                Microsoft.ApplicationBlocks.Data.SqlHelper.ExecuteNonQuery(strAltConnection, CommandType.Text, strSQL)
            Else
                ' With no alternate string, the connection fixed in New is used. For example,
                ' ExecuteSQL(text) with both optionals left at "" and "SQL" reaches this line.
                Microsoft.ApplicationBlocks.Data.SqlHelper.ExecuteNonQuery(ConnectionString, CommandType.Text, strSQL)
            End If
        Else
            ' Every non-SQL type goes through OraHelper with strAltConnection only, and the
            ' portal's ConnectionString is never used on this branch. Callers must therefore
            ' pass the full connection string for the other database.
            Velnevel.ApplicationBlocks.Data.OraHelper.ExecuteNonQuery(strAltConnection, CommandType.Text, strSQL)
        End If
    End Sub

    ''' <summary>
    ''' Returns a reader over free SQL text. Its optional parameters come in the same order as
    ''' ExecuteSQL: connection string first, then database type.
    ''' </summary>
    Public Overrides Function GetSQLDefault(ByVal strSQL As String, Optional ByVal strAltConnection As String = "", Optional ByVal strDBType As String = "SQL") As IDataReader
        ' The type test is an exact string match. Under VB's default binary comparison, a
        ' lower-case "sql" does not match, so it is routed to the other helper.
        If strDBType = "" Or strDBType = "SQL" Then
            ' The selection is the same as in ExecuteSQL: whenever the alternate string is
            ' non-empty, it wins over the portal connection.
            If strAltConnection <> "" Then
                ' When SqlHelper opens the connection from a connection string, the reader it
                ' returns closes that connection when the reader is closed. The caller owns
                ' the reader and must close or dispose it, or the connection stays open.
                Return Microsoft.ApplicationBlocks.Data.SqlHelper.ExecuteReader(strAltConnection, CommandType.Text, strSQL)
            Else
                ' Example: GetSQLDefault("SELECT 1") keeps both defaults, "" and "SQL", so the
                ' text runs on the portal connection read in New.
                Return Microsoft.ApplicationBlocks.Data.SqlHelper.ExecuteReader(ConnectionString, CommandType.Text, strSQL)
            End If
        Else
            ' On this branch the alternate string is passed through even when it is empty. It is
            ' never replaced by the portal connection, unlike on the SQL branch.
            Return Velnevel.ApplicationBlocks.Data.OraHelper.ExecuteReader(strAltConnection, CommandType.Text, strSQL)
        End If
    End Function

    ''' <summary>
    ''' In this method the database type is the second argument and the connection string is the
    ''' third. That is the reverse of ExecuteSQL and GetSQLDefault, so positional callers must
    ''' not carry the argument order over from those methods.
    ''' </summary>
    Public Overrides Function GetSQLOptions(ByVal strSQL As String, Optional ByVal strDBType As String = "SQL", Optional ByVal strAltDBConnection As String = "") As System.Data.IDataReader
        ' The type test matches the other two free-SQL methods. Only the argument order and the
        ' order of the empty-string check differ.
        If strDBType = "" Or strDBType = "SQL" Then
            ' An empty connection string falls back to the portal's own connection. Any other
            ' value is used as a full connection string.
            If strAltDBConnection = "" Then
                ' Example: GetSQLOptions(sql) and GetSQLOptions(sql, "SQL", "") both reach this
                ' line and read from the portal's database.
                Return Microsoft.ApplicationBlocks.Data.SqlHelper.ExecuteReader(ConnectionString, CommandType.Text, strSQL)
            Else
                ' As with GetSQLDefault, the caller owns the returned reader and the connection
                ' behind it, and must close the reader when done.
                Return Microsoft.ApplicationBlocks.Data.SqlHelper.ExecuteReader(strAltDBConnection, CommandType.Text, strSQL)
            End If
        Else
            ' Non-SQL types again use only the alternate string. Passing a type without a
            ' connection string sends an empty connection string to the other helper.
            Return Velnevel.ApplicationBlocks.Data.OraHelper.ExecuteReader(strAltDBConnection, CommandType.Text, strSQL)
        End If

    End Function

    '**************************************************************************
    ' Add Methods

    Public Overrides Function AddDynamicQuestion(ByVal DynamicQuestionID As System.Guid, ByVal PortalID As Integer, ByVal ModuleID As Integer, ByVal Question As String, ByVal HelpText As String, ByVal QuestionType As String, ByVal IsRequired As Integer, ByVal DNNField As Integer, ByVal UserViewable As Integer, ByVal OptionType As String, ByVal OptionType2 As String, ByVal SortOrder As Integer, ByVal ExampleText As String, ByVal RequiredFieldText As String, ByVal DefaultValue As String, ByVal ShortFieldName As String, ByVal MaxLength As Integer, ByVal UseSQL As Integer, ByVal SQLText As String, ByVal JavaValidation As String, ByVal IsReadOnly As Integer, ByVal IsHidden As Integer, ByVal TextboxLength As Integer, ByVal PullInQuery As Integer, ByVal PushToQuery As Integer, ByVal PullInSession As Integer, ByVal PushToSession As Integer, ByVal QuestionHeader As String, ByVal QuestionFooter As String, ByVal UseRegularExpression As Integer, ByVal RegularExpression As String, ByVal RegularExpressionText As String, ByVal RegularExpressionError As String, ByVal HiddenUntilEvent As Integer, ByVal RequiredFieldError As String, ByVal CompareValidatorQuestionID As System.Guid, ByVal CompareValidatorText As String, ByVal CompareValidatorError As String, ByVal IsSameLine As Integer, ByVal LabelClass As String, ByVal FieldClass As String, ByVal FieldLabelSameLine As Integer, ByVal HideFieldLabel As Integer, ByVal ColSpan As Integer, ByVal RowSpan As Integer, ByVal ShowHelpAsPopUpText As Integer, ByVal PopUpTextWidth As String, ByVal PullInCookie As Integer, ByVal PushToCookie As Integer, ByVal HideFromResults As Integer, ByVal NoSave As Integer, ByVal HideOrShow As Integer, ByVal EncryptDecryptData As Integer, ByVal MaskedEdit As String, ByVal OptionType3 As String, ByVal EnableSQLValidation As Integer, ByVal SQLValidation As String, ByVal SQLValidationError As String, ByVal IsSameCell As Integer, ByVal RoleGroupID As Integer, ByVal OptionType4 As String, ByVal OptionType5 As String) As Integer

        ' SqlHelper binds these values to the procedure's parameters by position, not by name,
        ' so the argument order here must follow the parameter order of
        ' DynamicForms_AddDynamicQuestion exactly. Adding, removing or moving a field means
        ' changing the procedure and this call together. CType turns a Nothing scalar (no row
        ' returned) into 0, but a DBNull scalar makes it throw InvalidCastException.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicQuestion", DynamicQuestionID, PortalID, ModuleID, Question, HelpText, QuestionType, IsRequired, DNNField, UserViewable, OptionType, OptionType2, SortOrder, ExampleText, RequiredFieldText, DefaultValue, ShortFieldName, MaxLength, UseSQL, SQLText, JavaValidation, IsReadOnly, IsHidden, TextboxLength, PullInQuery, PushToQuery, PullInSession, PushToSession, QuestionHeader, QuestionFooter, UseRegularExpression, RegularExpression, RegularExpressionText, RegularExpressionError, HiddenUntilEvent, RequiredFieldError, CompareValidatorQuestionID, CompareValidatorText, CompareValidatorError, IsSameLine, LabelClass, FieldClass, FieldLabelSameLine, HideFieldLabel, ColSpan, RowSpan, ShowHelpAsPopUpText, PopUpTextWidth, PullInCookie, PushToCookie, HideFromResults, NoSave, HideOrShow, EncryptDecryptData, MaskedEdit, OptionType3, EnableSQLValidation, SQLValidation, SQLValidationError, IsSameCell, RoleGroupID, OptionType4, OptionType5), Integer)

    End Function

    '******************************************************************************
    ' Update Methods

    Public Overrides Function UpdateDynamicQuestion(ByVal DynamicQuestionID As System.Guid, ByVal PortalID As Integer, ByVal ModuleID As Integer, ByVal Question As String, ByVal HelpText As String, ByVal QuestionType As String, ByVal IsRequired As Integer, ByVal DNNField As Integer, ByVal UserViewable As Integer, ByVal OptionType As String, ByVal OptionType2 As String, ByVal SortOrder As Integer, ByVal Inactive As Integer, ByVal ExampleText As String, ByVal RequiredFieldText As String, ByVal DefaultValue As String, ByVal ShortFieldName As String, ByVal MaxLength As Integer, ByVal UseSQL As Integer, ByVal SQLText As String, ByVal JavaValidation As String, ByVal IsReadOnly As Integer, ByVal IsHidden As Integer, ByVal TextboxLength As Integer, ByVal PullInQuery As Integer, ByVal PushToQuery As Integer, ByVal PullInSession As Integer, ByVal PushToSession As Integer, ByVal QuestionHeader As String, ByVal QuestionFooter As String, ByVal UseRegularExpression As Integer, ByVal RegularExpression As String, ByVal RegularExpressionText As String, ByVal RegularExpressionError As String, ByVal HiddenUntilEvent As Integer, ByVal RequiredFieldError As String, ByVal CompareValidatorQuestionID As System.Guid, ByVal CompareValidatorText As String, ByVal CompareValidatorError As String, ByVal IsSameLine As Integer, ByVal LabelClass As String, ByVal FieldClass As String, ByVal FieldLabelSameLine As Integer, ByVal HideFieldLabel As Integer, ByVal ColSpan As Integer, ByVal RowSpan As Integer, ByVal ShowHelpAsPopUpText As Integer, ByVal PopUpTextWidth As String, ByVal PullInCookie As Integer, ByVal PushToCookie As Integer, ByVal HideFromResults As Integer, ByVal NoSave As Integer, ByVal HideOrShow As Integer, ByVal EncryptDecryptData As Integer, ByVal MaskedEdit As String, ByVal OptionType3 As String, ByVal EnableSQLValidation As Integer, ByVal SQLValidation As String, ByVal SQLValidationError As String, ByVal IsSameCell As Integer, ByVal RoleGroupID As Integer, ByVal OptionType4 As String, ByVal OptionType5 As String) As Integer

        ' The same positional binding applies. This list has Inactive right after SortOrder,
        ' which the add call does not have, so the two argument lists cannot be copied into
        ' each other.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicquestion", DynamicQuestionID, PortalID, ModuleID, Question, HelpText, QuestionType, IsRequired, DNNField, UserViewable, OptionType, OptionType2, SortOrder, Inactive, ExampleText, RequiredFieldText, DefaultValue, ShortFieldName, MaxLength, UseSQL, SQLText, JavaValidation, IsReadOnly, IsHidden, TextboxLength, PullInQuery, PushToQuery, PullInSession, PushToSession, QuestionHeader, QuestionFooter, UseRegularExpression, RegularExpression, RegularExpressionText, RegularExpressionError, HiddenUntilEvent, RequiredFieldError, CompareValidatorQuestionID, CompareValidatorText, CompareValidatorError, IsSameLine, LabelClass, FieldClass, FieldLabelSameLine, HideFieldLabel, ColSpan, RowSpan, ShowHelpAsPopUpText, PopUpTextWidth, PullInCookie, PushToCookie, HideFromResults, NoSave, HideOrShow, EncryptDecryptData, MaskedEdit, OptionType3, EnableSQLValidation, SQLValidation, SQLValidationError, IsSameCell, RoleGroupID, OptionType4, OptionType5), Integer)
    End Function

    '******************************************************************************
    ' Get Methods

    Public Overrides Function GetDynamicQuestion(ByVal DynamicQuestionID As System.Guid) As IDataReader
        ' The Guid binds to the procedure's first parameter. The cast to IDataReader only widens
        ' the reader type SqlHelper returns; the row data is not touched.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestion", DynamicQuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' Sends both the short field name and ModuleID, name first. A lookup by name therefore has to
    ''' be made together with the module it belongs to.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionFromShortFieldName(ByVal strShortFieldName As String, ByVal ModuleID As Integer) As IDataReader
        ' The reader may contain zero rows if nothing matches. The caller has to test Read before
        ' touching any column.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionFromShortFieldName", strShortFieldName, ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Returns the question rows the procedure yields for one module, as an open reader that the
    ''' caller must close.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionsByModuleID(ByVal ModuleID As Integer, Optional ByVal strOptionalFilter As String = "") As IDataReader
        ' ModuleID is bound to the procedure's first parameter by position, like every value
        ' passed to SqlHelper in this class.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionsByModuleID", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' The bounds are plain integers passed straight through. Whether the range includes its ends
    ''' is decided by the procedure, not by this method.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionsByModuleIDForPanel(ByVal ModuleID As Integer, ByVal intStartSortOrder As Integer, ByVal intEndSortOrder As Integer, Optional ByVal strOptionalFilter As String = "") As IDataReader
        ' The sort-order bounds are sent as given, after ModuleID, in start-then-end order.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionsByModuleIDForPanel", ModuleID, intStartSortOrder, intEndSortOrder), IDataReader)
    End Function

    ''' <summary>
    ''' Returns the module's questions of one type. ModuleID binds first and the question type
    ''' string second.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionsByModuleIDAndQuestionType(ByVal ModuleID As Integer, ByVal strQuestionType As String) As IDataReader
        ' A Nothing strQuestionType throws NullReferenceException at ToString, before any
        ' query is sent.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionsByModuleIDAndQuestionType", ModuleID, strQuestionType.ToString), IDataReader)
    End Function

    ''' <summary>
    ''' This method supplies only ModuleID. Which questions are returned is decided entirely by the
    ''' procedure.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionsWithClientValidation(ByVal ModuleID As Integer) As IDataReader
        ' Like the other reader methods, this one leaves closing the reader, and with it the
        ' connection, to the caller.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionsWithClientValidation", ModuleID), IDataReader)
    End Function

    '******************************************************************************

    Public Overrides Function AddDynamicQuestionHiddenRole(ByVal DynamicQuestionID As System.Guid, ByVal RoleName As String, ByVal RoleID As Integer, ByVal InActive As Integer) As Integer
        ' The procedure name is used exactly as spelled here, so any rename on the database
        ' side has to be matched in this string.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicQuestionHiddeneRole", DynamicQuestionID, RoleName, RoleID, InActive), Integer)
    End Function

    ''' <summary>
    ''' The update sends the hidden-role row's own Guid first. The remaining four values follow in
    ''' the same order the add call uses.
    ''' </summary>
    Public Overrides Function UpdateDynamicQuestionHiddenRole(ByVal DynamicQuestionRoleID As System.Guid, ByVal DynamicQuestionID As System.Guid, ByVal RoleName As String, ByVal RoleID As Integer, ByVal InActive As Integer) As Integer
        ' The scalar goes through CType to Integer. A Nothing result becomes 0, and a value that
        ' is not numeric raises an exception.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicQuestionHiddenRole", DynamicQuestionRoleID, DynamicQuestionID, RoleName, RoleID, InActive), Integer)
    End Function

    ''' <summary>
    ''' Reads the hidden-role entry for one question and one role. The question Guid is bound before
    ''' the role ID.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionHiddenRole(ByVal DynamicQuestionID As System.Guid, ByVal RoleID As Integer) As IDataReader
        ' If the pair has no entry, the reader simply has no rows. No exception is raised for that
        ' case here.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionHiddenRole", DynamicQuestionID, RoleID), IDataReader)
    End Function

    ''' <summary>
    ''' Returns the hidden-role rows for a single question. The procedure name in the string ends in
    ''' Questions and must match the database exactly as written.
    ''' </summary>
    Public Overrides Function GetDynamicHiddenRolesForQuestion(ByVal DynamicQuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicHiddenRolesForQuestions", DynamicQuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' This is the module-wide counterpart of the per-question read above. It is keyed by ModuleId
    ''' alone.
    ''' </summary>
    Public Overrides Function GetDynamicHiddenRolesForQuestionsByModuleID(ByVal ModuleId As Integer) As IDataReader
        ' The reader can hold rows for many questions. Any grouping by question is left to the
        ' caller.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicHiddenRolesForQuestionsByModuleID", ModuleId), IDataReader)
    End Function

    ''' <summary>
    ''' The e-mail text is sent unchanged, followed by PortalID. Any trimming or case folding has to
    ''' happen before this call.
    ''' </summary>
    Public Overrides Function CheckEmailAddress(ByVal strEmail As String, ByVal PortalID As Integer) As IDataReader
        ' The result is returned as a reader, not converted to a number, so the caller reads
        ' whatever the procedure selects and then closes it.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_CheckEmailAddressCount", strEmail, PortalID), IDataReader)
    End Function

    ''' <summary>
    ''' ExecuteScalar yields the first column of the first row. CType then narrows it to Integer, so
    ''' a value outside Integer range raises OverflowException.
    ''' </summary>
    Public Overrides Function GetMaxSortOrder(ByVal ModuleID As Integer) As Integer
        ' A Nothing result becomes 0, but a DBNull result makes CType throw. The procedure has
        ' to return a number even for a module that has no questions yet.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetMaxSortOrder", ModuleID), Integer)
    End Function

    ''' <summary>
    ''' Returns the procedure's scalar for a question Guid and a second parameter Guid, bound in
    ''' that order.
    ''' </summary>
    Public Overrides Function LimitQuestionByParamID(ByVal DynamicQuestionID As System.Guid, ByVal guidParam1 As System.Guid) As Integer
        ' Any exception, whether from the call itself or from converting the scalar, is turned
        ' into 0. A caller therefore cannot tell a failed lookup from a real zero result.
        Try
            'returnValue could be something other than int
            Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_LimitQuestionByParamID", DynamicQuestionID, guidParam1), Integer)
        Catch
            ' Example: a scalar of 3 returns 3. A DBNull scalar throws inside the Try and lands
            ' here, returning 0, the same value as a genuine zero from the procedure.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads one wizard field by its Guid, which is the only value sent.
    ''' </summary>
    Public Overrides Function GetDynamicWizardQuestion(ByVal DynamicWizardID As System.Guid) As IDataReader
        ' The procedure string says Field where the method name says Question. Both names have to
        ' be kept in mind when tracing this call.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetWizardField", DynamicWizardID), IDataReader)
    End Function

    ''' <summary>
    ''' Takes no arguments, so the result is not narrowed by module or portal in this method.
    ''' </summary>
    Public Overrides Function GetDynamicWizardQuestions() As IDataReader
        ' With an empty value list, SqlHelper runs the procedure without looking up its
        ' parameters. Adding a parameter to the procedure would therefore also require passing a
        ' value here.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetWizardFields"), IDataReader)
    End Function

    ''' <summary>
    ''' Returns, for one module, the raw rows the procedure selects. No filtering or mapping happens
    ''' in this class.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionsAffectedByDefaultValueEvents(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionsAffectedByDefaultValueEvents", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Reads the module's results template. The add and update methods below write the same
    ''' information using an identical argument order.
    ''' </summary>
    Public Overrides Function GetDynamicResultsTemplateInfo(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicResultsTemplateInfo", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' The template text binds first, then ModuleID, then PortalID. No row Guid is passed.
    ''' </summary>
    Public Overrides Function AddDynamicResultsTemplateInfo(ByVal strTemplate As String, ByVal ModuleID As Integer, ByVal PortalID As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicResultsTemplateInfo", strTemplate, ModuleID, PortalID), Integer)
    End Function

    ''' <summary>
    ''' Unlike most update calls in this class, no row Guid is sent. The template is identified only
    ''' through ModuleID and PortalID.
    ''' </summary>
    Public Overrides Function UpdateDynamicResultsTemplateInfo(ByVal strTemplate As String, ByVal ModuleID As Integer, ByVal PortalID As Integer) As Integer
        ' The procedure's scalar is returned as an Integer under the usual rule: Nothing gives 0,
        ' and a non-numeric value throws.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicResultsTemplateInfo", strTemplate, ModuleID, PortalID), Integer)
    End Function

    ''' <summary>
    ''' Stores one answer to one question. The UniqueResponseID passed here is the key that the
    ''' later reads and the delete by UniqueResponseID take, so all answers of one submission must
    ''' share it.
    ''' </summary>
    Public Overrides Function AddDynamicResponse(ByVal QuestionID As System.Guid, ByVal Response As String, ByVal ResponseText As String, ByVal UserID As Integer, ByVal UniqueResponseID As System.Guid, ByVal intSaveForLater As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicResponse", QuestionID, Response, ResponseText, UserID, UniqueResponseID, intSaveForLater), Integer)
    End Function


    ''' <summary>
    ''' ResponseID identifies the stored row and is sent first. The other six values follow in the
    ''' add call's order.
    ''' </summary>
    Public Overrides Function UpdateDynamicResponse(ByVal ResponseID As System.Guid, ByVal QuestionID As System.Guid, ByVal Response As String, ByVal ResponseText As String, ByVal UserID As Integer, ByVal UniqueResponseID As System.Guid, ByVal intSaveForLater As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicResponse", ResponseID, QuestionID, Response, ResponseText, UserID, UniqueResponseID, intSaveForLater), Integer)
    End Function

    ''' <summary>
    ''' Keyed only by UserID, with no module or question, so the scope of the delete is set entirely
    ''' by the procedure.
    ''' </summary>
    Public Overrides Function DeleteCheckBoxResponseByUserID(ByVal UserID As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_DeleteCheckBoxResponseByUserID", UserID), Integer)
    End Function

    ''' <summary>
    ''' intSaveForLater is passed through as the second value. It uses the same integer flag that
    ''' AddDynamicResponse and UpdateDynamicResponse send.
    ''' </summary>
    Public Overrides Function GetDynamicResponseByModule(ByVal ModuleID As Integer, ByVal intSaveForLater As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicResponseByModuleID", ModuleID, intSaveForLater), IDataReader)
    End Function

    ''' <summary>
    ''' The search text and the question Guid sit between ModuleID and the save-for-later flag.
    ''' Reordering them would bind values to the wrong procedure parameters.
    ''' </summary>
    Public Overrides Function GetDynamicResponseByModuleWSearch(ByVal ModuleID As Integer, ByVal strSearch As String, ByVal DynamicQuestionID As System.Guid, ByVal intSaveForLater As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicResponseByModuleIDWSearch", ModuleID, strSearch, DynamicQuestionID, intSaveForLater), IDataReader)
    End Function

    ''' <summary>
    ''' Returns the answers stored under one submission's Guid, the same value passed to
    ''' AddDynamicResponse.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionResponsesByUniqueResponseID(ByVal UniqueResponseID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionResponsesByUniqueResponseID", UniqueResponseID), IDataReader)
    End Function

    ''' <summary>
    ''' The second Guid, named Question, is bound after the submission Guid. Both are passed
    ''' unchanged.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionResponsesByUniqueResponseIDAndSummaryField(ByVal UniqueResponseID As System.Guid, ByVal Question As System.Guid) As IDataReader
        ' The procedure string omits "By" before UniqueID, unlike the method name, and must match
        ' the database as written.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionResponsesUniqueIDAndSummaryField", UniqueResponseID, Question), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one response row by its own Guid, as opposed to the submission-wide reads above.
    ''' </summary>
    Public Overrides Function GetDynamicResponseByResponseID(ByVal DynamicResponseID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicResponseByResponseID", DynamicResponseID), IDataReader)
    End Function

    ''' <summary>
    ''' Deletes by the submission Guid, the same key GetDynamicQuestionResponsesByUniqueResponseID
    ''' reads by.
    ''' </summary>
    Public Overrides Function DeleteDynamicQuestionResponsesByUniqueResponseID(ByVal UniqueResponseID As System.Guid) As Integer
        ' The scalar is converted with CType. If the procedure selects nothing, the result is
        ' Nothing, which yields 0.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_DeleteDynamicQuestionResponsesByUniqueResponseID", UniqueResponseID), Integer)
    End Function

    ''' <summary>
    ''' Both values are sent, the question Guid before UserID.
    ''' </summary>
    Public Overrides Function GetDynamicResponseByUserID(ByVal QuestionID As System.Guid, ByVal UserID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicResponseByUserID", QuestionID, UserID), IDataReader)
    End Function

    ''' <summary>
    ''' Returns the module's blacklist rows, which AddBlackListResponse and UpdateBlackListResponse
    ''' write.
    ''' </summary>
    Public Overrides Function GetBlackListedResponsesByModule(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetBlackListedResponsesByModule", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one blacklist row by the Guid that UpdateBlackListResponse also takes as its first
    ''' value.
    ''' </summary>
    Public Overrides Function GetBlackListedResponseByID(ByVal DynamicBlacklistID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetBlackListedResponseByID", DynamicBlacklistID), IDataReader)
    End Function

    ''' <summary>
    ''' The candidate text is sent exactly as given, with no trimming or case change in this method.
    ''' Any matching rules belong to the procedure.
    ''' </summary>
    Public Overrides Function GetBlackListedResponse(ByVal ModuleID As Integer, ByVal strResponse As String) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetBlackListedResponse", ModuleID, strResponse), IDataReader)
    End Function

    ''' <summary>
    ''' Unlike AddDynamicQuestion and AddDynamicEvent, no Guid is passed in, so the row's identity
    ''' comes from the procedure.
    ''' </summary>
    Public Overrides Function AddBlackListResponse(ByVal BlackListResponse As String, ByVal ModuleID As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddBlackListResponse", BlackListResponse, ModuleID), Integer)
    End Function

    ''' <summary>
    ''' The update adds the row Guid in front of the add call's two values and the InActive flag
    ''' after them.
    ''' </summary>
    Public Overrides Function UpdateBlackListResponse(ByVal DynamicBlackListID As System.Guid, ByVal BlackListResponse As String, ByVal ModuleID As Integer, ByVal InActive As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateBlackListResponse", DynamicBlackListID, BlackListResponse, ModuleID, InActive), Integer)
    End Function

    ''' <summary>
    ''' Takes only the module ID. What happens to stored responses is entirely up to the procedure,
    ''' and its scalar is returned as an Integer.
    ''' </summary>
    Public Overrides Function PurgeFormResponses(ByVal MyModuleID As Integer) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_PurgeFormResponses", MyModuleID), Integer)
    End Function

    '**************************************************************************
    ' DynamicQuestionOption Methods

    Public Overrides Function AddDynamicQuestionOption(ByVal QuestionID As System.Guid, ByVal QuestionOption As String, ByVal QuestionOptionValue As String, ByVal SortOrder As Integer, ByVal IsGridColumn As Integer, ByVal IsSelectedColumn As Integer, ByVal FieldType As String, ByVal ListName As String) As Integer
        ' Eight values bind by position with QuestionID first. No option Guid is supplied, unlike
        ' in the update call.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicQuestionOption", QuestionID, QuestionOption, QuestionOptionValue, SortOrder, IsGridColumn, IsSelectedColumn, FieldType, ListName), Integer)
    End Function

    ''' <summary>
    ''' The update puts QuestionOptionID at the front and Inactive after SortOrder, so its list is
    ''' not simply the add list with one value prepended.
    ''' </summary>
    Public Overrides Function UpdateDynamicQuestionOption(ByVal QuestionOptionID As System.Guid, ByVal QuestionID As System.Guid, ByVal QuestionOption As String, ByVal QuestionOptionValue As String, ByVal SortOrder As Integer, ByVal Inactive As Integer, ByVal IsGridColumn As Integer, ByVal IsSelectedColumn As Integer, ByVal FieldType As String, ByVal ListName As String) As Integer
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicQuestionOption", QuestionOptionID, QuestionID, QuestionOption, QuestionOptionValue, SortOrder, Inactive, IsGridColumn, IsSelectedColumn, FieldType, ListName), Integer)
    End Function

    ''' <summary>
    ''' Reads one option by its own Guid, the value UpdateDynamicQuestionOption takes first.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionOption(ByVal QuestionOptionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionOption", QuestionOptionID), IDataReader)
    End Function

    ''' <summary>
    ''' Returns the options of one question. Their ordering is decided by the procedure, not here.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionOptionsByQuestionID(ByVal QuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionOptionsByQuestionID", QuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' Same key as the read above, but the procedure narrows the rows to those used as grid
    ''' columns.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionOptionsForGridColumnsByQuestionID(ByVal QuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionOptionsForGridColumnsByQuestionID", QuestionID), IDataReader)
    End Function

    '**************************************************************************
    Public Overrides Function AddDynamicEvent(ByVal DynamicEventID As System.Guid, ByVal EventName As String, ByVal EventType As String, ByVal DynamicQuestionID As System.Guid, ByVal DynamicResponse As String, ByVal DNNRole As Integer, ByVal DynamicRedirection As String, ByVal DynamicSQL As String, ByVal DynamicEmailMessage As String, ByVal DynamicEmailFrom As String, ByVal DynamicEmailTo As String, ByVal DynamicEmailSubject As String, ByVal ModuleID As Integer, ByVal PortalID As Integer, ByVal InActive As Integer, ByVal FireEventParameter As Integer, ByVal DynamicEmailCC As String, ByVal DynamicEmailBCC As String, ByVal DynamicEmailPriority As String, ByVal FileAttachment As String, ByVal SortOrder As Integer, ByVal DynamicEmailFromName As String, ByVal DynamicEmailEncoding As String, ByVal DynamicSQLConnection As String, ByVal RoleEventType As Integer, ByVal RoleSetExpiryDate As String, ByVal PDFHeader As String, ByVal PDFFooter As String, ByVal PDFDesc As String, ByVal PDFTemplate As String, ByVal PDFShowPages As Boolean, ByVal IsCondition As Integer, ByVal EmailFormat As Integer, ByVal OptionalConfig1 As String, ByVal OptionalConfig2 As String, ByVal OptionalConfig3 As String, ByVal OptionalConfig4 As String) As Integer
        ' CInt handles the scalar the same way CType does: Nothing gives 0 and DBNull throws.
        ' The arguments bind by position to DynamicForms_AddDynamicEvent, and PDFShowPages is
        ' passed as a Boolean, not an Integer flag.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicEvent", DynamicEventID, EventName, EventType, DynamicQuestionID, DynamicResponse, DNNRole, DynamicRedirection, DynamicSQL, DynamicEmailMessage, DynamicEmailFrom, DynamicEmailTo, DynamicEmailSubject, ModuleID, PortalID, InActive, FireEventParameter, DynamicEmailCC, DynamicEmailBCC, DynamicEmailPriority, FileAttachment, SortOrder, DynamicEmailFromName, DynamicEmailEncoding, DynamicSQLConnection, RoleEventType, RoleSetExpiryDate, PDFHeader, PDFFooter, PDFDesc, PDFTemplate, PDFShowPages, IsCondition, EmailFormat, OptionalConfig1, OptionalConfig2, OptionalConfig3, OptionalConfig4))
    End Function

    ''' <summary>
    ''' Update takes exactly AddDynamicEvent's parameters, including DynamicEventID, so the
    ''' caller-supplied event Guid identifies the row in both calls.
    ''' </summary>
    Public Overrides Function UpdateDynamicEvent(ByVal DynamicEventID As System.Guid, ByVal EventName As String, ByVal EventType As String, ByVal DynamicQuestionID As System.Guid, ByVal DynamicResponse As String, ByVal DNNRole As Integer, ByVal DynamicRedirection As String, ByVal DynamicSQL As String, ByVal DynamicEmailMessage As String, ByVal DynamicEmailFrom As String, ByVal DynamicEmailTo As String, ByVal DynamicEmailSubject As String, ByVal ModuleID As Integer, ByVal PortalID As Integer, ByVal InActive As Integer, ByVal FireEventParameter As Integer, ByVal DynamicEmailCC As String, ByVal DynamicEmailBCC As String, ByVal DynamicEmailPriority As String, ByVal FileAttachment As String, ByVal SortOrder As Integer, ByVal DynamicEmailFromName As String, ByVal DynamicEmailEncoding As String, ByVal DynamicSQLConnection As String, ByVal RoleEventType As Integer, ByVal RoleSetExpiryDate As String, ByVal PDFHeader As String, ByVal PDFFooter As String, ByVal PDFDesc As String, ByVal PDFTemplate As String, ByVal PDFShowPages As Boolean, ByVal IsCondition As Integer, ByVal EmailFormat As Integer, ByVal OptionalConfig1 As String, ByVal OptionalConfig2 As String, ByVal OptionalConfig3 As String, ByVal OptionalConfig4 As String) As Integer
        ' The update argument list is identical in order to the add list, so a new event field
        ' has to be added in the same position in both calls and both procedures.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicEvent", DynamicEventID, EventName, EventType, DynamicQuestionID, DynamicResponse, DNNRole, DynamicRedirection, DynamicSQL, DynamicEmailMessage, DynamicEmailFrom, DynamicEmailTo, DynamicEmailSubject, ModuleID, PortalID, InActive, FireEventParameter, DynamicEmailCC, DynamicEmailBCC, DynamicEmailPriority, FileAttachment, SortOrder, DynamicEmailFromName, DynamicEmailEncoding, DynamicSQLConnection, RoleEventType, RoleSetExpiryDate, PDFHeader, PDFFooter, PDFDesc, PDFTemplate, PDFShowPages, IsCondition, EmailFormat, OptionalConfig1, OptionalConfig2, OptionalConfig3, OptionalConfig4))
    End Function

    ''' <summary>
    ''' Reads one event by the Guid that AddDynamicEvent and UpdateDynamicEvent both receive from
    ''' the caller.
    ''' </summary>
    Public Overrides Function GetDynamicEvent(ByVal DynamicEventID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicEvent", DynamicEventID), IDataReader)
    End Function

    ''' <summary>
    ''' The method name is singular, but the procedure string ends in EventsByModuleID. The reader
    ''' may hold many rows.
    ''' </summary>
    Public Overrides Function GetDynamicEventByModule(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicEventsByModuleID", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Opt-in categories are read per portal, not per module, so PortalID is the only value sent.
    ''' </summary>
    Public Overrides Function GetOptInCategoriesByPortal(ByVal PortalID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetOptInCategoriesByPortal", PortalID), IDataReader)
    End Function

    ''' <summary>
    ''' The e-mail text is sent first and PortalID second, matching CheckEmailAddress's order.
    ''' </summary>
    Public Overrides Function GetOptInEmailByEmailAddress(ByVal strEmail As String, ByVal PortalID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetOptInEmailByEmailAddress", strEmail, PortalID), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one opt-in record by the Guid that UpdateOptInEmail and the category methods also use.
    ''' </summary>
    Public Overrides Function GetOptInEmailByID(ByVal guidOptInID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetOptInEmailByID", guidOptInID), IDataReader)
    End Function

    ''' <summary>
    ''' Changes one category choice on an opt-in record. CInt applies the same Nothing-to-0 rule as
    ''' the other scalar calls.
    ''' </summary>
    Public Overrides Function UpdateOptInCategoryEmail(ByVal OptInEmailCategoryID As System.Guid, ByVal OptInCategoryID As System.Guid, ByVal OptIn As Integer, ByVal OptInEmailID As System.Guid) As Integer
        ' The row ID, the category ID, the flag and the opt-in record's ID are sent in this
        ' order.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateOptInCategoryEmail", OptInEmailCategoryID, OptInCategoryID, OptIn, OptInEmailID))
    End Function


    ''' <summary>
    ''' Returns the categories linked to an e-mail within one portal. The e-mail text is bound
    ''' before PortalID.
    ''' </summary>
    Public Overrides Function GetOptInCategoriesByEmail(ByVal strEmail As String, ByVal PortalID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetOptInCategoriesByEmail", strEmail, PortalID), IDataReader)
    End Function

    ''' <summary>
    ''' Narrows the e-mail and portal lookup to one category. The category Guid is the third value
    ''' sent.
    ''' </summary>
    Public Overrides Function GetOptInCategoryEmail(ByVal strEmail As String, ByVal PortalID As Integer, ByVal OptInCategoryID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetOptInCategoryEmail", strEmail, PortalID, OptInCategoryID), IDataReader)
    End Function

    ''' <summary>
    ''' The same category read as above, keyed by the opt-in record's Guid instead of the e-mail
    ''' text.
    ''' </summary>
    Public Overrides Function GetOptInCategoriesByOptInID(ByVal guidOptInID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetOptInCategoriesByOptInID", guidOptInID), IDataReader)
    End Function

    ''' <summary>
    ''' IsVerified and PortalID arrive here as strings, while AddOptInEmail takes them as Integers.
    ''' Conversion to the procedure's parameter types happens only when the command runs.
    ''' </summary>
    Public Overrides Function UpdateOptInEmail(ByVal OptInEmailID As System.Guid, ByVal FirstName As String, ByVal LastName As String, ByVal EmailAddress As String, ByVal IsVerified As String, ByVal PortalID As String) As Integer
        ' The opt-in Guid is sent first, followed by the five values in the order AddOptInEmail
        ' sends them.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateOptInEmail", OptInEmailID, FirstName, LastName, EmailAddress, IsVerified, PortalID))
    End Function

    ''' <summary>
    ''' Pairs with UpdateOptInCategoryEmail, which takes the same three values plus the row's own
    ''' Guid at the front.
    ''' </summary>
    Public Overrides Function AddOptInCategoryEmail(ByVal guidOptInCatID As System.Guid, ByVal OptIn As Integer, ByVal guidOptInID As System.Guid) As Integer
        ' The category ID comes before the opt-in flag, and the opt-in record's ID is last.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddOptInCategoryEmail", guidOptInCatID, OptIn, guidOptInID))
    End Function


    ''' <summary>
    ''' No opt-in Guid is passed in. The caller gets back only the Integer from the procedure's
    ''' scalar.
    ''' </summary>
    Public Overrides Function AddOptInEmail(ByVal FirstName As String, ByVal LastName As String, ByVal EmailAddress As String, ByVal IsVerified As Integer, ByVal PortalID As Integer) As Integer
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddOptInEmail", FirstName, LastName, EmailAddress, IsVerified, PortalID))
    End Function

    Public Overrides Function GetUserByUsername(ByVal PortalId As Integer, ByVal Username As String) As IDataReader
        ' This name has no DynamicForms_ prefix, so it resolves to a procedure outside this
        ' module's set. It still gets the same owner and qualifier.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "GetUserByUsername", PortalId, Username), IDataReader)
    End Function

    '**************************************************************************Events and other functions

    Public Overrides Function AddDynamicQuestionEvent(ByVal DynamicQuestionEventID As System.Guid, ByVal EventName As String, ByVal DynamicPostbackQuestionID As System.Guid, ByVal DynamicAffectedQuestionID As System.Guid, ByVal PostBackValue As String, ByVal AffectedDefaultValue As String, ByVal QuestionEventType As Integer, ByVal InActive As Integer, ByVal UseSQLDefault As Integer, ByVal IsDisabled As Integer) As Integer
        ' Here QuestionEventType is sent before PostBackValue and AffectedDefaultValue, which
        ' differs from the order of this method's own parameters. Because values bind by
        ' position, this order has to match DynamicForms_AddDynamicQuestionEvent, not the
        ' signature above.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicQuestionEvent", DynamicQuestionEventID, EventName, DynamicPostbackQuestionID, DynamicAffectedQuestionID, QuestionEventType, PostBackValue, AffectedDefaultValue, InActive, UseSQLDefault, IsDisabled))
    End Function

    ''' <summary>
    ''' Takes the same ten parameters as AddDynamicQuestionEvent, in the same signature order. Only
    ''' the order of values sent to the procedure differs.
    ''' </summary>
    Public Overrides Function UpdateDynamicQuestionEvent(ByVal DynamicQuestionEventID As System.Guid, ByVal EventName As String, ByVal DynamicPostbackQuestionID As System.Guid, ByVal DynamicAffectedQuestionID As System.Guid, ByVal PostBackValue As String, ByVal AffectedDefaultValue As String, ByVal QuestionEventType As Integer, ByVal InActive As Integer, ByVal UseSQLDefault As Integer, ByVal IsDisabled As Integer) As Integer
        ' This call sends PostBackValue and AffectedDefaultValue before QuestionEventType. It
        ' must follow DynamicForms_UpdateDynamicQuestionEvent's parameter order, which is not
        ' the same sequence as the add call.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicQuestionEvent", DynamicQuestionEventID, EventName, DynamicPostbackQuestionID, DynamicAffectedQuestionID, PostBackValue, AffectedDefaultValue, QuestionEventType, InActive, UseSQLDefault, IsDisabled))
    End Function

    ''' <summary>
    ''' Reads the events whose postback question is the given Guid.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventByPostbackQuestion(ByVal DynamicQuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventByPostbackQuestion", DynamicQuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' The mirror of the read above: it selects events whose affected question is the given Guid.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventByAffectedQuestion(ByVal DynamicQuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventByAffectedQuestion", DynamicQuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' Returns every question event for a module, without any type filter.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventsByModule(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventsByModule", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Module-wide read of events seen from the affected-question side. Only ModuleID is sent.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventsAffectedByModule(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventsAffectedByModule", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Adds QuestionEventType as a second value. It is the same integer that the add and update
    ''' calls store.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventsByModuleAndType(ByVal ModuleID As Integer, ByVal QuestionEventType As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventsByModuleAndType", ModuleID, QuestionEventType), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one question event by the caller-supplied Guid given to AddDynamicQuestionEvent.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventByID(ByVal DynamicQuestionEventID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventByID", DynamicQuestionEventID), IDataReader)
    End Function

    '******Dynamic Question Event Hidden Fields**************************************
    Public Overrides Function AddDynamicQuestionEventHiddenField(ByVal MyQuestionEventHiddenInfo As DynamicQuestionEventHiddenFieldInfo) As Integer
        ' Only DynamicQuestionEventID and DynamicQuestionID are taken from the info object. A
        ' Nothing argument throws NullReferenceException before the call is made.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicQuestionEventHiddenField", MyQuestionEventHiddenInfo.DynamicQuestionEventID, MyQuestionEventHiddenInfo.DynamicQuestionID))
    End Function

    ''' <summary>
    ''' Removes the hidden-field links for one event. These are the links
    ''' AddDynamicQuestionEventHiddenField creates one pair at a time.
    ''' </summary>
    Public Overrides Function DeleteDynamicQuestionHiddenFieldsByEventID(ByVal guidEventID As System.Guid) As Integer
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_DeleteDynamicQuestionHiddenFieldsByEventID", guidEventID))
    End Function

    ''' <summary>
    ''' Returns the hidden-field links for one event, keyed by the same Guid the delete above takes.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionHiddenFieldsByEventID(ByVal DynamicQuestionEventID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionHiddenFieldsByEventID", DynamicQuestionEventID), IDataReader)
    End Function

    '*******Localization Functions for Form & Questions*****************************

    Public Overrides Function AddFormLocal(ByVal LocalizationLanguage As String, ByVal ContinueText As String, ByVal FormHeader As String, ByVal FormFooter As String, ByVal DisplayAfterMessage As String, ByVal DisplayAfterMessageSaveForLater As String, ByVal UseSubmitButton As Integer, ByVal SubmitText As String, ByVal SubmitImage As String, ByVal ModuleID As Integer) As Integer
        ' The arguments follow DynamicForms_AddFormLocal's parameter order, with ModuleID
        ' last.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddFormLocal", LocalizationLanguage, ContinueText, FormHeader, FormFooter, DisplayAfterMessage, DisplayAfterMessageSaveForLater, UseSubmitButton, SubmitText, SubmitImage, ModuleID))
    End Function

    ''' <summary>
    ''' Pairs with AddFormLocal. The only difference in the argument list is the localization Guid
    ''' at the front.
    ''' </summary>
    Public Overrides Function UpdateFormLocal(ByVal DynamicFormsLocalizationID As System.Guid, ByVal LocalizationLanguage As String, ByVal ContinueText As String, ByVal FormHeader As String, ByVal FormFooter As String, ByVal DisplayAfterMessage As String, ByVal DisplayAfterMessageSaveForLater As String, ByVal UseSubmitButton As Integer, ByVal SubmitText As String, ByVal SubmitImage As String, ByVal ModuleID As Integer) As Integer
        ' The localization ID comes first, and the rest of the arguments follow the add call's
        ' order.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateFormLocal", DynamicFormsLocalizationID, LocalizationLanguage, ContinueText, FormHeader, FormFooter, DisplayAfterMessage, DisplayAfterMessageSaveForLater, UseSubmitButton, SubmitText, SubmitImage, ModuleID))
    End Function

    ''' <summary>
    ''' Language binds before ModuleID here, whereas AddFormLocal sends ModuleID last.
    ''' </summary>
    Public Overrides Function GetFormLocal(ByVal Language As String, ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetFormLocal", Language, ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one question's localized text. The language string binds before the question Guid.
    ''' </summary>
    Public Overrides Function GetQuestionLocal(ByVal Language As String, ByVal DynamicQuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetQuestionLocal", Language, DynamicQuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' Stores the localized texts for one question and one language. The InActive flag is the only
    ''' integer among the values.
    ''' </summary>
    Public Overrides Function AddQuestionLocal(ByVal DynamicQuestionID As System.Guid, ByVal LocalLanguage As String, ByVal FieldLabel As String, ByVal HelpText As String, ByVal ExampleText As String, ByVal RequiredFieldText As String, ByVal RequiredvalidationText As String, ByVal RegularExpression As String, ByVal RegularExpressionText As String, ByVal QuestionHeader As String, ByVal QuestionFooter As String, ByVal InActive As Integer) As Integer
        ' The arguments bind by position, with DynamicQuestionID first and InActive last.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddQuestionLocal", DynamicQuestionID, LocalLanguage, FieldLabel, HelpText, ExampleText, RequiredFieldText, RequiredvalidationText, RegularExpression, RegularExpressionText, QuestionHeader, QuestionFooter, InActive))
    End Function

    ''' <summary>
    ''' Pairs with AddQuestionLocal for the same question and language texts.
    ''' </summary>
    Public Overrides Function UpdateQuestionLocal(ByVal QuestionLocalID As System.Guid, ByVal DynamicQuestionID As System.Guid, ByVal LocalLanguage As String, ByVal FieldLabel As String, ByVal HelpText As String, ByVal ExampleText As String, ByVal RequiredFieldText As String, ByVal RequiredvalidationText As String, ByVal RegularExpression As String, ByVal RegularExpressionText As String, ByVal QuestionHeader As String, ByVal QuestionFooter As String, ByVal InActive As Integer) As Integer
        ' QuestionLocalID is put in front of the add call's argument list, and the rest is
        ' unchanged.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateQuestionLocal", QuestionLocalID, DynamicQuestionID, LocalLanguage, FieldLabel, HelpText, ExampleText, RequiredFieldText, RequiredvalidationText, RegularExpression, RegularExpressionText, QuestionHeader, QuestionFooter, InActive))
    End Function

    '*****EVENT PAYMENT PROCESSING**************************************************

    Public Overrides Function AddDynamicEventPaymentStatus(ByVal EventPaymentStatusID As System.Guid, ByVal DynamicEventID As System.Guid, ByVal PaymentStatus As String, ByVal ExecuteEvent As Integer, ByVal ModuleID As Integer) As Integer
        ' The caller supplies the status row's Guid rather than the procedure generating it.
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddDynamicEventPaymentStatus", EventPaymentStatusID, DynamicEventID, PaymentStatus, ExecuteEvent, ModuleID))
    End Function

    ''' <summary>
    ''' Update sends exactly the add call's five values in the same order, with the status row's
    ''' Guid first in both.
    ''' </summary>
    Public Overrides Function UpdateDynamicEventPaymentStatus(ByVal EventPaymentStatusID As System.Guid, ByVal DynamicEventID As System.Guid, ByVal PaymentStatus As String, ByVal ExecuteEvent As Integer, ByVal ModuleID As Integer) As Integer
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_UpdateDynamicEventPaymentStatus", EventPaymentStatusID, DynamicEventID, PaymentStatus, ExecuteEvent, ModuleID))
    End Function

    Public Overrides Function GetDynamicEventPaymentStatus(ByVal DynamicEventID As System.Guid, ByVal strStatus As String) As IDataReader
        ' The status is matched together with the event ID. Both values are passed to the
        ' procedure unchanged.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicEventPaymentStatus", DynamicEventID, strStatus), IDataReader)
    End Function

    ''' <summary>
    ''' Returns every payment-status row for one event, with no status filter, unlike
    ''' GetDynamicEventPaymentStatus.
    ''' </summary>
    Public Overrides Function GetAllDynamicEventPaymentStatusByEventID(ByVal DynamicEventID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetAllDynamicEventPaymentStatusByEventID", DynamicEventID), IDataReader)
    End Function

    ''' <summary>
    ''' Recycle-bin read for questions of one module. Only ModuleID is sent.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionsByModuleIDInRecycleBin(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionsByModuleIDInRecycleBin", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Recycle-bin read for question events, keyed by ModuleID like the question read above.
    ''' </summary>
    Public Overrides Function GetDynamicQuestionEventsByModuleIDInRecycleBin(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicQuestionEventsByModuleIDInRecycleBin", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' Recycle-bin read for events, completing the three module-wide recycle-bin reads.
    ''' </summary>
    Public Overrides Function GetDynamicEventsByModuleIDInRecycleBin(ByVal ModuleID As Integer) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicEventsByModuleIDInRecycleBin", ModuleID), IDataReader)
    End Function

    ''' <summary>
    ''' The procedure string is spelled Reycle, as in the method name, and must match the database
    ''' exactly.
    ''' </summary>
    Public Overrides Function GetReycleBinDynamicQuestion(ByVal DynamicQuestionID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetReycleBinDynamicQuestion", DynamicQuestionID), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one question event from the recycle bin by its Guid.
    ''' </summary>
    Public Overrides Function GetRecycleBinDynamicQuestionEvent(ByVal DynamicQuestionEventID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetRecycleBinDynamicQuestionEvent", DynamicQuestionEventID), IDataReader)
    End Function

    ''' <summary>
    ''' Reads one event from the recycle bin by its Guid.
    ''' </summary>
    Public Overrides Function GetRecycleBinDynamicEvent(ByVal DynamicEventID As System.Guid) As IDataReader
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetRecycleBinDynamicEvent", DynamicEventID), IDataReader)
    End Function

    ''' <summary>
    ''' Takes only the module ID. What is removed is decided by the procedure, and the scalar comes
    ''' back through CInt.
    ''' </summary>
    Public Overrides Function EmptyRecycleBin(ByVal ModuleID As Integer) As Integer
        Return CInt(SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_EmptyRecycleBin", ModuleID))
    End Function

    ''' <summary>
    ''' One procedure serves both add and update, so callers do not choose between two methods, and
    ''' no row Guid is needed.
    ''' </summary>
    Public Overrides Sub AddUpdateDynamicExtendedSettings(ByVal MyExtendedSettings As DynamicExtendedSettingsInfo)
        ' The With block reads six members of the settings object, and their order in the call is
        ' the order they bind to the procedure.
        With MyExtendedSettings
            ' The scalar result is discarded, so this Sub reports nothing back. A Nothing
            ' settings object throws at the With block. The five settings values and ModuleID
            ' bind by position to the procedure's parameters.
            SqlHelper.ExecuteScalar(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_AddUpdateDynamicExtendedSettings", .InitialJavaScript, .FormHeader, .FormFooter, .FormDisplayAfter, .FormDisplayAfterSaveForLater, .ModuleID)
        End With
    End Sub

    ''' <summary>
    ''' Reads the settings that AddUpdateDynamicExtendedSettings writes, keyed by the same ModuleID.
    ''' </summary>
    Public Overrides Function GetDynamicExtendedSettings(ByVal ModuleID As Integer) As IDataReader
        ' If the module has no settings row yet, the reader simply returns no rows, so callers
        ' must handle an empty result.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, DatabaseOwner & ObjectQualifier & "DynamicForms_GetDynamicExtendedSettings", ModuleID), IDataReader)
    End Function

#End Region

End Class
