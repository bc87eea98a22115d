' Reads the Version property from three kinds of subject (an application, a pivot cache and a
' pivot table), with one action class for each. InitializeMetadata adds the three actions to
' _actions. The comma-joined SubjectTypeIds and ResultTypeIds list every subject type and both
' result types across them. Each CanHandle compares the type id of the element before it with its
' own subject id, so only one action matches a given subject. The application action converts the
' value to a String, the two pivot actions wrap it in the pivot-table-version enumeration type,
' and none of them offers a setter.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class VersionResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The actions are registered in the order application, pivot cache, pivot table; each tests a
    ''' different type id, so at most one of them accepts any given subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_version As New action_application_version(ResolverActionAttributes.None)
        _actions.Add(action_application_version)

        Dim action_pivotcache_version As New action_pivotcache_version(ResolverActionAttributes.None)
        _actions.Add(action_pivotcache_version)

        Dim action_pivottable_version As New action_pivottable_version(ResolverActionAttributes.None)
        _actions.Add(action_pivottable_version)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Version"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three subject ids joined by commas, one for each registered action.
            Return ExcelApplicationType.Id & "," & _
                   ExcelPivotCacheType.Id & "," & _
                   ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' There are two result types because the application action yields a String and both
            ' pivot actions yield the version-list enumeration type.
            Return StringType.Id & "," & _
                   ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.version"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "version"
        End Get
    End Property

    Public Class action_application_version

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared StringType output matches the CStr conversion in Execute.
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Getter
            Dim app = accessor.prev.result.Obj
            Dim appname = app.Version
            ' CStr turns whatever Version returns into text before wrapping, so this action's
            ' result is a StringType element.
            accessor.result = StringType.Result(CStr(appname))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    Public Class action_pivotcache_version

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This uses the same subject-to-enumeration mapping as the pivot-table action below
            ' and differs only in the subject type id.
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelXlPivotTableVersionListType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Getter
            Dim app = accessor.prev.result.Obj
            Dim appname = app.Version
            ' The raw value goes to ExcelXlPivotTableVersionListType.Result without the CStr step
            ' used for the application subject.
            accessor.result = ExcelXlPivotTableVersionListType.Result(appname)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivottable_version

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelXlPivotTableVersionListType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' This checks for the pivot table type id, so a pivot cache subject is taken by the
            ' action above instead.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, _
                                      ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object

            ' Getter
            Dim app = accessor.prev.result.Obj
            Dim appname = app.Version
            ' Wrapped the same way as the pivot cache version, with no conversion step.
            accessor.result = ExcelXlPivotTableVersionListType.Result(appname)
            accessor.resolved = True
            ' The wrapped value is both stored on the accessor and returned.
            Return accessor.result
        End Function

    End Class
End Class
