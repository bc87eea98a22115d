' Gives scripts the constant xlMinimum, which resolves to the integer 4 on the Excel constants
' type. The class registers exactly one static action for the no-argument form. That action's
' CanHandle admits only parameterless accessors. Its Execute then records the integer on the
' accessor, sets the resolved flag and returns the stored value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting under the IElementResolver contract is what makes MEF composition pick this resolver
''' up alongside its siblings.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMinimumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMinimum"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 'resolves to type
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String 'applies to type
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can obtain the identifier without an instance; TypeId forwards to it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlminimum"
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

    'MEMBERS - METHODS
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Boolean
            ' The whole test is the parameter count: zero is accepted, and any other count is
            ' refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Yields 4. xlMixedAuthorizedScript, xlMultiply and xlNextToAxis yield the same
            ' integer, so the Id is the only thing distinguishing them by value.
            Dim r As Result = IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
