' Turns the script constant xlMixed into the integer 2, applicable to the Excel constants type. A
' single static no-parameter action is registered when the metadata is initialised. Its CanHandle
' accepts only accessors without arguments. Its Execute writes the integer into the accessor,
' marks it resolved and returns it. The remaining properties report the name, type ids, identifier
' and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export is the only thing registering this class; without it the resolver is not composed
''' as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMixedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMixed"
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
    ''' "excel.constants.xlmixed" is a prefix of the xlMixedScript and xlMixedAuthorizedScript ids,
    ''' so lookups must compare these ids as whole strings.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlmixed"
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
            ' Returns True only for zero parameters, so xlMixed(1) does not match.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Yields 2, which is also xlMaximum's value; the two are separated only by Name and
            ' Id.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
