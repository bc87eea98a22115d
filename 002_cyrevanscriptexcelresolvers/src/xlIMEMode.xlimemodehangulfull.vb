' Resolves the xlIMEModeHangulFull constant to the integer 9 for the XlIMEMode subject. The class
' is exported through MEF as an IElementResolver. InitializeMetadata registers its lone action
' with the Constant attribute. That action accepts only parameterless uses and places an integer
' Result on the accessor. The subject type id equals what XlIMEModeResolver produces, so scripts
' reach this constant from that element.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeHangulFullResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag, shared with the sibling constants, sets this apart from the None on
        ' XlIMEModeResolver.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeHangulFull"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is nested beneath excel.xlimemode, and TypeId returns it as is.
            Return "excel.xlimemode.xlimemodehangulfull"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject XlIMEMode and result integer; these duplicate the resolver's own properties,
            ' so edit them together.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the zero-parameter form is handled; any other form returns False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 9. The accessor gets the Result and the resolved flag, and Execute
            ' returns the object just stored there.
            Dim result = IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
