' Registers a script element named Rows that can follow an Excel application, range or worksheet
' and always yields a range. InitializeMetadata adds three actions to the inherited list, one for
' each subject kind. Each action's CanHandle accepts only a previous result carrying its own type
' id. All three Execute methods do the same work: read the Rows member of the previous object,
' wrap it as a range, store it on the accessor and mark it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RowsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' Rows Of Application
        Dim _action_application_rows As New action_application_rows(0)
        MyBase._actions.Add(_action_application_rows)
        ' Rows Of Range
        Dim _action_range_rows As New action_range_rows(0)
        MyBase._actions.Add(_action_range_rows)
        ' Rows Of WorkSheet
        Dim _action_worksheet_rows As New action_worksheet_rows(0)
        MyBase._actions.Add(_action_worksheet_rows)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Rows"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the three subject ids with commas in the same order the actions are added,
            ' giving application id, range id, worksheet id. A new subject kind would need both an
            ' entry here and a matching action.
            Return ExcelApplicationType.Id & "," & ExcelRangeType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A single id, because every action returns a range whatever its subject.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rows"
        End Get
    End Property

    Public Class action_application_rows
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id and result id passed to the base are the same ones CanHandle checks
            ' and Execute wraps.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only an application result, so this action stays out of the way of the range
            ' and worksheet actions whenever their ids differ.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Rows is read from whatever object the previous element produced, with no arguments.
            Dim res As Object = subject.Rows
            accessor.result = ExcelRangeType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_range_rows
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The range id appears as both subject and result, so the output can feed any element
            ' that accepts a range.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only a range result passes here; application and worksheet results go to their own
            ' actions.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Same read as the application action; only the accepted subject type differs.
            Dim res As Object = subject.Rows
            accessor.result = ExcelRangeType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_rows
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Maps a worksheet subject to a range result, matching the checks in CanHandle and the
            ' wrapping in Execute.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only a worksheet result passes; any other type returns False.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim res As Object = subject.Rows
            ' Wrapped as a range just like the other two actions, so the result's type does not
            ' show which subject it came from.
            accessor.result = ExcelRangeType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class
