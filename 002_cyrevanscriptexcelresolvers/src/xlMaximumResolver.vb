' Resolves the script name xlMaximum to the fixed integer 2 for subjects of the Excel constants
' type. Metadata setup adds a single static, parameterless action. Its CanHandle gate rejects any
' accessor that carries arguments. Its Execute puts the integer result on the accessor, marks it
' resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlMaximumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMaximum"
        End Get
    End Property

    ''' <summary>
    ''' These result and subject type ids match the ids the nested action passes to its base
    ''' constructor, which keeps the resolver and its action consistent.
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
            Return "excel.constants.xlmaximum"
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

        ''' <summary>
        ''' Declines whenever the accessor has one or more parameters, so xlMaximum(1) is not
        ''' handled here.
        ''' </summary>
        Public Overrides Function CanHandle( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Only accessor is read or written; resolver, scope and context are accepted to fit the
        ''' base signature.
        ''' </summary>
        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Yields 2. The xlMixed resolver yields the same number, and only Name and Id tell the
            ' two apart.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
