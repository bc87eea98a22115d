' Makes the ChangeHistoryDuration value of an Excel workbook readable and assignable from scripts
' as an integer. InitializeMetadata registers one action with no parameters. CanHandle accepts it
' only when the previous element resolved to a workbook. Execute either writes the property
' through late binding or reads it and wraps it as an IntegerType.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ChangeHistoryDurationResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_workbook_changehistoryduration As New action_workbook_changehistoryduration(ResolverActionAttributes.None)

        ' There are no parameters, since the member is used as a property, not called with
        ' arguments.
        _actions.Add(action_workbook_changehistoryduration)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangeHistoryDuration"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changehistoryduration"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changehistoryduration"
        End Get
    End Property

    Public class action_workbook_changehistoryduration
        Inherits ElementResolverAction

        'workbook.ChangeHistoryDuration -> IntegerType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("workbook", attributes, ExcelWorkbookType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The workbook check is the only precondition that Execute relies on.
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
                
                If .isSettingValue Then
                    ' When assigning, IntegerVal goes through ScriptUtils.UndoubleQuotes and is
                    ' kept as a String. The late-bound setter below receives that String.
                    Dim av As String = ScriptUtils.UndoubleQuotes(.value.IntegerVal)

                    Dim obj As Object = .prev.result.Obj                
                    ' The property set is resolved by name at run time on the Object-typed
                    ' workbook.
                    obj.ChangeHistoryDuration = av
                
                    ' After a set, the workbook itself stays the result, so the chain does not
                    ' switch to an integer.
                    .result = .prev.result
                    .resolved = True

                Else
                    Dim obj As Object = .prev.result.Obj                

                    Dim av As Object = obj.ChangeHistoryDuration
                    ' When reading, the value returned by the getter is wrapped as an IntegerType,
                    ' matching ResultTypeIds.
                    .result = IntegerType.Result(av)
                    .resolved = True
                
                End If

            return .result
            End With

        End Function
    End Class

End Class
