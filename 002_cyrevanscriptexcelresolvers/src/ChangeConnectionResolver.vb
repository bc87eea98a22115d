' Lets a script call ChangeConnection on an Excel pivot table, passing one workbook-connection
' argument. InitializeMetadata registers one action with a single parameter descriptor. CanHandle
' accepts it only when the previous result is a pivot table. Execute parses the argument, makes
' the late-bound call and ends the step with an EmptyType result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ChangeConnectionResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_pivottable_changeconnection As New action_pivottable_changeconnection(ResolverActionAttributes.None)
        ' The argument is declared with the workbook-connection type, matching what the late-bound
        ' call receives as p1.
        Dim action_pivottable_changeconnection_par_conn As New ElementResolverParameter("conn", ExcelWorkbookConnectionType.Id, False)
        action_pivottable_changeconnection.Add(action_pivottable_changeconnection_par_conn)

        _actions.Add(action_pivottable_changeconnection)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangeConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changeconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changeconnection"
        End Get
    End Property

    Public class action_pivottable_changeconnection
        Inherits ElementResolverAction

        'pivottable.ChangeConnection -> EmptyType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The pivot-table check here is the only guard; Execute relies on it for the type of
            ' obj.
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
            Dim obj As Object = .prev.result.Obj                

            ' The raw accessor parameter is converted by ScriptUtils.ParseAccessorParam before it
            ' is handed to the pivot table.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(.param1)

            ' This is a late-bound method call; its return value, if any, is discarded.
            obj.ChangeConnection(p1)

            ' The pivot table is not passed on. The step yields EmptyType, matching ResultTypeIds.
            .result = EmptyType.Result()
            .resolved = True
            
            Return .result
            End With

        End Function
    End Class

End Class
