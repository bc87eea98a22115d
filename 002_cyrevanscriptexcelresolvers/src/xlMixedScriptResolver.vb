' Provides xlMixedScript as a constant equal to the integer 3 on subjects of the Excel constants
' type. Its one registered action is static and takes no parameters. The CanHandle check lets
' through only accessors with zero parameters. Execute sets the integer result on the accessor,
' raises its resolved flag and returns the value, without reading scope or context.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlMixedScriptResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The attributes given here reach the base action through the nested constructor unchanged.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMixedScript"
        End Get
    End Property

    ''' <summary>
    ''' Although named in the plural, this returns a single id: the integer type.
    ''' </summary>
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlmixedscript"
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
            ' Any parameter count other than zero falls through to False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Yields 3, the same as xlMinusValues and xlNoDocuments; the returned object is
            ' whatever accessor.result holds after the assignment.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
