' Lets script expressions read eight Excel object properties, six of which can also be assigned.
' There is one exported resolver class per property. In InitializeMetadata each resolver registers
' nested action objects, one for each Excel type that owns the property. An action takes a step of
' an expression when the previous step's result carries its subject type id, and it reaches the
' underlying Excel object through late binding. A read wraps the returned value in a Boolean or
' String script result, while a write stores the value and returns the previous result, so the
' owning object stays the current value of the chain.
Imports cyrevan.script.common
Imports cyrevan.script.windows.resolvers
Imports cyrevan.script.office
Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition

' ************************************************************
' *
' * AllowPNGResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AllowPNGResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AllowPNG on a default web options object; its Execute handles both assignment and
''' reading of the property.
''' </summary>
Public Class action_defaultweboptions_allowpng
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        ' The two ids given to the base constructor fix what this action accepts and produces:
        ' subject ExcelDefaultWebOptionsType and result BooleanType, the same ids tested in
        ' CanHandle and used to wrap the read value in Execute.
        MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        ' Matching depends only on the type id of the previous step's result; scope, context and
        ' the resolver argument are ignored. Because of this, accessor.prev and its result must
        ' already be set, or this line fails with a null reference.
        If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        ' An assignment to the property takes this branch; any other access is treated as a read
        ' of the current value.
        If accessor.isSettingValue Then
            ' The incoming value is taken from BooleanVal and passed through
            ' ScriptUtils.UndoubleQuotes, which yields a String.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim obj As Object = accessor.prev.result.Obj
            ' obj is declared As Object, so AllowPNG is bound at runtime. An object without that
            ' member throws here instead of failing to compile, and the runtime binder converts
            ' the String to the property's own type.
            obj.AllowPNG = val
            ' Returning the previous result rather than the assigned value keeps the chain
            ' positioned on the same options object after a set.
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            ' Read path: the getter is called late-bound, and its raw return value is wrapped by
            ' BooleanType.Result into a script Boolean.
            Dim val = obj.AllowPNG()
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
        End If

        ' The returned object is the one just stored in accessor.result, so the return value and
        ' the accessor always agree.
        Return accessor.result
    End Function
End Class


''' <summary>
''' Same logic as the default web options action; the only difference is the type id it accepts,
''' ExcelWebOptionsType.
''' </summary>
Public Class action_weboptions_allowpng
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AllowPNG = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            Dim val = obj.AllowPNG()
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class

''' <summary>
''' Both actions are created with attributes set to Nothing and added to the inherited _actions
''' list. Each CanHandle tests a different type id, so at most one of them returns True for any
''' given previous result.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_defaultweboptions_allowpng(Nothing)
    _actions.Add(action1)

    Dim action2 As New action_weboptions_allowpng(Nothing)
    _actions.Add(action2)
End Sub

''' <summary>
''' Script-visible name of the property; it is spelled the same as the member called through late
''' binding in both actions.
''' </summary>
Public Overrides ReadOnly Property Name As String
    Get
        Return "AllowPNG"
    End Get
End Property

''' <summary>
''' Comma-separated subject type ids, one per registered action; keep this list in step with the
''' actions added in InitializeMetadata.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelDefaultWebOptionsType.Id & "," & ExcelWebOptionsType.Id
    End Get
End Property
''' <summary>
''' Both actions produce Boolean results, so a single result type id is declared.
''' </summary>
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return BooleanType.Id
    End Get
End Property

''' <summary>
''' Shared so the id can be read without an instance; it is an "excel." prefix followed by the
''' lowercase property name, and TypeId returns it.
''' </summary>
Public Shared ReadOnly Property Id As String
    Get
        Return "excel.allowpng"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AllowPNGResolver.Id
    End Get
End Property

''' <summary>
''' Key string with the same lowercase text as the suffix of Id.
''' </summary>
Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "allowpng"
    End Get
End Property
End Class

' ************************************************************
' *
' * AllowSortingResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AllowSortingResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AllowSorting on a protection object, accepted only when the previous result carries
''' ExcelProtectionType's id.
''' </summary>
Public Class action_protection_allowsorting
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("protection", attributes, ExcelProtectionType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelProtectionType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        ' This property is handled read-only: Execute never checks isSettingValue and always calls
        ' the getter, so the protection object is not modified here.
        Dim obj As Object = accessor.prev.result.Obj
        Dim val = obj.AllowSorting()
        accessor.result = BooleanType.Result(val)
        accessor.resolved = True

        Return accessor.result
    End Function
End Class


''' <summary>
''' Only the protection type owns this property, so one action is registered and SubjectTypeIds
''' lists a single id.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_protection_allowsorting(Nothing)
    _actions.Add(action1)

End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AllowSorting"
    End Get
End Property

''' <summary>
''' A single subject id, matching the one action registered above.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelProtectionType.Id
    End Get
End Property
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return BooleanType.Id
    End Get
End Property

''' <summary>
''' The id follows the same "excel." plus lowercase-name pattern as the other resolvers in this
''' file.
''' </summary>
Public Shared ReadOnly Property Id As String
    Get
        Return "excel.allowsorting"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AllowSortingResolver.Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "allowsorting"
    End Get
End Property
End Class

' ************************************************************
' *
' * AllowUsingPivotTablesResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AllowUsingPivotTablesResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AllowUsingPivotTables, which also hangs off the protection type and also produces a
''' Boolean.
''' </summary>
Public Class action_protection_allowusingpivottables
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("protection", attributes, ExcelProtectionType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelProtectionType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        ' As with AllowSorting, this action only reads, whatever the accessor's isSettingValue
        ' flag says; the late-bound value is wrapped as a script Boolean.
        Dim obj As Object = accessor.prev.result.Obj
        Dim val = obj.AllowUsingPivotTables()
        accessor.result = BooleanType.Result(val)
        accessor.resolved = True

        Return accessor.result
    End Function
End Class


''' <summary>
''' One action for the single owner type; the attributes argument is Nothing, as in every resolver
''' here.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_protection_allowusingpivottables(Nothing)
    _actions.Add(action1)

End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AllowUsingPivotTables"
    End Get
End Property

''' <summary>
''' Subject is the protection type alone, the same subject as AllowSortingResolver; the two
''' resolvers differ in Name and Id.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelProtectionType.Id
    End Get
End Property
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return BooleanType.Id
    End Get
End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.allowusingpivottables"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AllowUsingPivotTablesResolver.Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "allowusingpivottables"
    End Get
End Property
End Class

' ************************************************************
' *
' * AlternativeTextResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AlternativeTextResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AlternativeText on a single shape; unlike the Boolean properties above, it exchanges
''' text, so StringType is the result id.
''' </summary>
Public Class action_shape_alternativetext
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("shape", attributes, ExcelShapeType.Id, StringType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelShapeType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' For text the value comes from StrVal rather than BooleanVal, and it still passes
            ' through ScriptUtils.UndoubleQuotes before assignment.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AlternativeText = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            Dim val = obj.AlternativeText()
            ' CStr converts the late-bound return value to String before StringType.Result wraps
            ' it, because the getter's type is only known at runtime.
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' Same text handling as the shape action, but accepted when the previous result is a shape range.
''' </summary>
Public Class action_shaperange_alternativetext
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, StringType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AlternativeText = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            Dim val = obj.AlternativeText()
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' Registers the single-shape and shape-range actions; their type ids differ, so a given previous
''' result matches at most one of them.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_shape_alternativetext(Nothing)
    _actions.Add(action1)

    Dim action2 As New action_shaperange_alternativetext(Nothing)
    _actions.Add(action2)
End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AlternativeText"
    End Get
End Property

''' <summary>
''' Two subject ids, shape and shape range, one for each registered action.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
    End Get
End Property
''' <summary>
''' Both actions wrap their read in StringType.Result, so the resolver declares only the String
''' result type.
''' </summary>
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return StringType.Id
    End Get
End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.alternativetext"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AlternativeTextResolver.Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "alternativetext"
    End Get
End Property
End Class

' ************************************************************
' *
' * AltStartupPathResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AltStartupPathResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AltStartupPath on the application object, read and written as text.
''' </summary>
Public Class action_application_altstartuppath
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' The path text from StrVal is passed through ScriptUtils.UndoubleQuotes and then
            ' assigned to the application object through late binding.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AltStartupPath = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            ' The getter's value is converted with CStr so that StringType.Result always receives
            ' a String.
            Dim val = obj.AltStartupPath()
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' The application type is the only owner here, so a single action is registered.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_application_altstartuppath(Nothing)
    _actions.Add(action1)

End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AltStartupPath"
    End Get
End Property

''' <summary>
''' A single subject id, the application type, matching the one action.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelApplicationType.Id
    End Get
End Property
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return StringType.Id
    End Get
End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.altstartuppath"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AltStartupPathResolver.Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "altstartuppath"
    End Get
End Property
End Class

' ************************************************************
' *
' * AlwaysSaveInDefaultEncodingResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AlwaysSaveInDefaultEncodingResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AlwaysSaveInDefaultEncoding, accepted only on default web options objects, not on the
''' plain web options type that AllowPNG also covers.
''' </summary>
Public Class action_defaultweboptions_alwayssaveindefaultencoding
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' The Boolean arrives through BooleanVal and is processed like AllowPNG's: quotes
            ' stripped, then stored as a String for the late-bound setter to convert.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AlwaysSaveInDefaultEncoding = val
            ' After a set the chain continues on the options object, not on the Boolean that was
            ' written.
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            Dim val = obj.AlwaysSaveInDefaultEncoding()
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' Only the default web options type is registered here, so SubjectTypeIds below holds one id.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_defaultweboptions_alwayssaveindefaultencoding(Nothing)
    _actions.Add(action1)

End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AlwaysSaveInDefaultEncoding"
    End Get
End Property

''' <summary>
''' The only subject is default web options, matching the one action.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelDefaultWebOptionsType.Id
    End Get
End Property
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return BooleanType.Id
    End Get
End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.alwayssaveindefaultencoding"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AlwaysSaveInDefaultEncodingResolver.Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "alwayssaveindefaultencoding"
    End Get
End Property
End Class

' ************************************************************
' *
' * AlwaysUseClearTypeResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AlwaysUseClearTypeResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AlwaysUseClearType on the application object, with a Boolean result.
''' </summary>
Public Class action_application_alwaysusecleartype
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' Same set sequence as the other Boolean setters: read BooleanVal, pass it through
            ' ScriptUtils.UndoubleQuotes, then assign through late binding.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AlwaysUseClearType = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            ' A late-bound read; if the runtime object lacks AlwaysUseClearType, the exception
            ' comes from this call.
            Dim val = obj.AlwaysUseClearType()
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' One action, for the application type.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_application_alwaysusecleartype(Nothing)
    _actions.Add(action1)

End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AlwaysUseClearType"
    End Get
End Property

''' <summary>
''' A single subject id, the application type, the same subject as AltStartupPathResolver.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelApplicationType.Id
    End Get
End Property
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return BooleanType.Id
    End Get
End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.alwaysusecleartype"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AlwaysUseClearTypeResolver.Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "alwaysusecleartype"
    End Get
End Property
End Class

' ************************************************************
' *
' * AlwaysUseConnectionFileResolver 
' *
' ************************************************************
<Export(GetType(IElementResolver))>
Public Class AlwaysUseConnectionFileResolver
Inherits AbstractExcelResolver
''' <summary>
''' Action for AlwaysUseConnectionFile when the previous result is an ODBC connection object.
''' </summary>
Public Class action_odbcconnection_alwaysuseconnectionfile
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' Set path: a Boolean value is stripped of quotes and assigned to the connection
            ' through late binding; the connection object is then passed on as the result.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AlwaysUseConnectionFile = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            ' Read path: the flag is fetched late-bound and wrapped as a script Boolean.
            Dim val = obj.AlwaysUseConnectionFile()
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' Twin of the ODBC action, selected instead when the previous result carries the OLE DB connection
''' type id.
''' </summary>
Public Class action_oledbconnection_alwaysuseconnectionfile
    Inherits ElementResolverAction
    Sub New(attributes As ResolverActionAttributes)
        MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
    End Sub
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
            Return True
        End If
        Return False
    End Function
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' Same set sequence as the ODBC action; only the subject type id checked in CanHandle
            ' differs.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
            Dim obj As Object = accessor.prev.result.Obj
            obj.AlwaysUseConnectionFile = val
            accessor.result = accessor.prev.result
            accessor.resolved = True
        Else
            Dim obj As Object = accessor.prev.result.Obj
            Dim val = obj.AlwaysUseConnectionFile()
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
        End If

        Return accessor.result
    End Function
End Class


''' <summary>
''' Registers the ODBC and OLE DB actions; their type ids differ, so at most one can claim a given
''' connection result.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action1 As New action_odbcconnection_alwaysuseconnectionfile(Nothing)
    _actions.Add(action1)

    Dim action2 As New action_oledbconnection_alwaysuseconnectionfile(Nothing)
    _actions.Add(action2)
End Sub

Public Overrides ReadOnly Property Name As String
    Get
        Return "AlwaysUseConnectionFile"
    End Get
End Property

''' <summary>
''' Two subject ids joined by a comma, one per connection action registered above.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
        Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id
    End Get
End Property
Public Overrides ReadOnly Property ResultTypeIds As String
    Get
        Return BooleanType.Id
    End Get
End Property

''' <summary>
''' Shared id that TypeId also returns, built as "excel." plus the lowercase property name.
''' </summary>
Public Shared ReadOnly Property Id As String
    Get
        Return "excel.alwaysuseconnectionfile"
    End Get
End Property

Public Overrides ReadOnly Property TypeId As String
    Get
        Return AlwaysUseConnectionFileResolver.Id
    End Get
End Property

''' <summary>
''' Key string with the same text as the suffix of Id.
''' </summary>
Public Overrides ReadOnly Property ImageKeys As String
    Get
        Return "alwaysuseconnectionfile"
    End Get
End Property
End Class
