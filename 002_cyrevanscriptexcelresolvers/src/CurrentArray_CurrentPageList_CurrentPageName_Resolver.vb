' Adds three members to the script engine: the current array of a range, and the current page list
' and current page name of pivot or cube fields. Each resolver is exported through MEF and
' registers its actions in InitializeMetadata. CurrentPageName registers two actions, one per
' subject type, and advertises both ids in SubjectTypeIds. The CurrentArray action only reads. The
' page-list and page-name actions branch on accessor.isSettingValue: a read wraps the member's
' value in the declared result type, and a write passes the incoming value through
' ScriptUtils.UndoubleQuotes, assigns it and hands back the previous result, so the chain stays on
' the same field.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.office.common
Imports cyrevan.office.excel

#Region "CurrentArray"

''' <summary>
''' Derives from the collection base, like CubeFieldsResolver, while the page resolvers in this file
''' derive from AbstractExcelResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CurrentArrayResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_range_currentarray(ResolverActionAttributes.None)
        MyBase._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CurrentArray"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As [String]
        Get
            Return "excel.currentarray"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As [String]
        Get
            Return CurrentArrayResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject and result share ExcelRangeType.Id, so in its metadata this resolver maps a range to
    ''' a range.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "currentarray"
        End Get
    End Property

    Class action_range_currentarray
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding range; any other type id returns False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The current array is read from the range and wrapped as a range result; no value is
            ' written, even if the accessor is setting one.
            Dim result = obj.CurrentArray
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "CurrentPageList"

<Export(GetType(IElementResolver))>
Public Class CurrentPageListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act = New action_pivotfield_currentpagelist(ResolverActionAttributes.None)
        MyBase._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CurrentPageList"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As [String]
        Get
            Return "excel.currentpagelist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As [String]
        Get
            Return CurrentPageListResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' The page list is wrapped as the generic ObjectType, with no narrower result type applied.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "currentpagelist"
        End Get
    End Property

    Class action_pivotfield_currentpagelist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' One action serves both reading and assignment, and isSettingValue picks the branch.
            If accessor.isSettingValue Then
                ' The value is taken from AnyVal and converted with CStr before UndoubleQuotes,
                ' whereas the CurrentPageName actions read StrVal directly.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.CurrentPageList = value
                ' A write returns the previous result rather than the assigned value, so the
                ' accessor still refers to the pivot field afterwards.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.CurrentPageList
                ' A read wraps the raw CurrentPageList value with ObjectType.Result and marks the
                ' accessor resolved.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "CurrentPageName"

<Export(GetType(IElementResolver))>
Public Class CurrentPageNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Two actions are registered, and their CanHandle checks test different subject type ids:
        ' one accepts cube fields, the other pivot fields.
        Dim act = New action_cubefield_currentpagename(ResolverActionAttributes.None)
        MyBase._actions.Add(act)
        Dim act2 = New action_pivotfield_currentpagename(ResolverActionAttributes.None)
        MyBase._actions.Add(act2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CurrentPageName"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As [String]
        Get
            Return "excel.currentpagename"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As [String]
        Get
            Return CurrentPageNameResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list with one id for each action registered above: the cube field id,
            ' then the pivot field id.
            Return ExcelCubeFieldType.Id + "," + ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "currentpagename"
        End Get
    End Property

    Class action_cubefield_currentpagename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The new name comes from StrVal and passes through ScriptUtils.UndoubleQuotes
                ' before it is assigned to CurrentPageName.
                Dim strValue = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.CurrentPageName = strValue
                ' As in the page-list setter, a write yields the previous result, so the cube
                ' field remains the current element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.CurrentPageName
                ' CStr converts the read value before wrapping, so the result matches the
                ' StringType declared in ResultTypeIds.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Identical to the cube-field action except for the subject type it accepts; keep both read
    ''' and write branches in step when changing either one.
    ''' </summary>
    Class action_pivotfield_currentpagename
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding pivot field, so only this action, and not the cube-field
            ' one, can claim such an accessor.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim strValue = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                ' The unquoted string is assigned to the pivot field's CurrentPageName, and the
                ' previous result is then kept as the accessor's result.
                obj.CurrentPageName = strValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.CurrentPageName
                ' The read value is converted with CStr and wrapped as a string, matching the
                ' cube-field branch.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class

#End Region
