' Resolves the parameterless element XlBuiltInDialog on an ExcelType.Id subject into a value typed
' ExcelXlBuiltInDialogType.Id, which is the subject type each xlDialog resolver in this document
' accepts. The class is exported through MEF as an IElementResolver, and InitializeMetadata
' registers one nested action_noparam. CanHandle passes only an element without parameters.
' Execute then stores a bare typed Result on the accessor and marks it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports UIACore.cbb

<Export(GetType(IElementResolver))> _
Public Class XlBuiltInDialogResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None, whereas each xlDialog resolver in this
        ' document passes HasResult.
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub

    ' must define in each resolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlBuiltInDialog"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ' must define in each resolver
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This resolver has its own image key, while each xlDialog resolver returns
            ' "constant".
            Return "xlbuiltindialog"
        End Get
    End Property

    '--------------------------------------------------------------------------------
    ' elements
    '--------------------------------------------------------------------------------

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two ids follow the order of SubjectTypeIds and ResultTypeIds above, so keep both
            ' places in step.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlBuiltInDialogType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is set, only TypeId, which is the id that every xlDialog resolver here
            ' names in SubjectTypeIds.
            Dim result As New Result
            result.TypeId = ExcelXlBuiltInDialogType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
