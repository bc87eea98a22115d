' Turns the element xlDialogActiveCellFont, used with no arguments on a value typed
' ExcelXlBuiltInDialogType.Id, into the integer 476. MEF discovers the class through its
' IElementResolver export, and InitializeMetadata adds a single action_noparam marked HasResult.
' CanHandle on that action passes only a parameterless element. Execute then builds the integer
' result, puts it on the accessor and sets resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports UIACore.cbb
Imports cyrevan.script.excel.vars

<Export(GetType(IElementResolver))> _
Public Class xlDialogActiveCellFontResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flagged HasResult, whereas the XlBuiltInDialog resolver registers its action with None.
        Dim a As New action_noparam(ResolverActionAttributes.HasResult)
        Me._actions.Add(a)
    End Sub

    ' must define in each resolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDialogActiveCellFont"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    ' must define in each resolver
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog.xldialogactivecellfont"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    '--------------------------------------------------------------------------------
    ' elements
    '--------------------------------------------------------------------------------

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat SubjectTypeIds and ResultTypeIds
            ' above, so change both places together.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' With one or more parameters the check fails and False is returned.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: any accepted call stores IntegerType.Result(476), whatever scope or context
            ' hold.
            Dim result As Result = IntegerType.Result(476)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
