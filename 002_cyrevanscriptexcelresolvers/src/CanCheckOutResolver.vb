' Exposes the CanCheckOut check of a workbooks collection as a boolean element that takes one
' Filename argument. The class is exported through MEF as an IElementResolver. InitializeMetadata
' builds the one action, attaches its string parameter and adds the action to _actions. At run
' time CanHandle accepts the element only after a workbooks result. Execute then parses the first
' accessor parameter as the file name, passes it to CanCheckOut and stores the boolean answer as
' the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CanCheckOutResolver
    Inherits AbstractExcelResolver

    Public Class action_workbooks_cancheckout
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject here is the workbooks collection, not a single workbook as in the
            ' check-in resolver.
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared; a single workbook result is
            ' not accepted.
            If (accessor.prev.result.TypeId = ExcelWorkbooksType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sub_obj = accessor.prev.result.Obj

            ' The file name comes from the script's first argument, passed through
            ' ScriptUtils.ParseAccessorParam before the call.
            Dim Filename = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim value = sub_obj.CanCheckOut(Filename)
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbooks_cancheckout = New action_workbooks_cancheckout(Nothing)

        ' The parameter is declared as a string named Filename and attached before the action
        ' joins _actions; it corresponds to the param1 that Execute reads.
        Dim param_CheckOutFilename = New ElementResolverParameter("Filename", StringType.Id, False)
        action_workbooks_cancheckout.Add(param_CheckOutFilename)

        _actions.Add(action_workbooks_cancheckout)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CanCheckOut"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbooksType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.cancheckout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so instances and the class share "excel.cancheckout".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cancheckout"
        End Get
    End Property

End Class
