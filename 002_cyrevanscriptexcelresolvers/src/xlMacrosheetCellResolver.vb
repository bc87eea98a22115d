' Exposes a script constant named xlMacrosheetCell that evaluates to the integer 7 and applies to
' subjects of the Excel constants type. The resolver registers one static action, action_noparam,
' which accepts an accessor only when it carries no parameters. Its Execute stores the integer
' result on the accessor, marks the accessor resolved and hands the same value back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver without
''' any explicit registration code.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMacrosheetCellResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The single action added here is all this resolver contributes, so the CanHandle test below
    ''' decides every case it can take.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMacrosheetCell"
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
    ''' Lower-case, dotted form of Name with an excel.constants prefix; TypeId returns this same
    ''' string, so instance and static lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlmacrosheetcell"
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
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' For xlMacrosheetCell the value is 7. The result is written before resolved is set,
            ' so the flag is only raised once a value is in place.
            Dim r As Result = IntegerType.Result(7)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
