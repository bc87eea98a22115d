' Supplies xlPatternLightVertical as a constant integer on the ExcelXlPatternType.Id subject type.
' Its one action, registered during InitializeMetadata, handles only parameterless access and
' resolves it to 12 by creating an IntegerType Result, storing it on the accessor and setting
' resolved. The SubjectTypeIds and ResultTypeIds properties repeat the type ids given to the
' action's base constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternLightVerticalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is created with ResolverActionAttributes.Property before it is added to
        ' _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Rejects any access that passes arguments; only Has0Params leads to True.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' The constant 12 is fixed here, independent of the scope, context and resolver passed
            ' in.
            Dim res As Result = IntegerType.Result(12)
            accessor.result = res
            ' Execute both sets resolved and returns accessor.result, so the value is available to
            ' the caller through either path.
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternLightVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPatternType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the pattern excel.xlpattern plus the lowercased name xlpatternlightvertical.
            Return "excel.xlpattern.xlpatternlightvertical"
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
End Class
