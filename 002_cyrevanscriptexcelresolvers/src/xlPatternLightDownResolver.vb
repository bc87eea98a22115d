' Maps the name xlPatternLightDown on an ExcelXlPatternType.Id subject to the integer 13. The only
' registered action answers a parameterless access: CanHandle checks Has0Params, and Execute
' builds the Result, attaches it to the accessor, sets the resolved flag and returns the same
' accessor.result. The resolver reports IntegerType.Id as its result type, which matches the
' Result it creates.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternLightDownResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Property is the attribute given to this action, the same as in the other pattern
        ' constant resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts exactly the zero-parameter case; with one or more parameters CanHandle falls
            ' through to False.
            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' Every call builds a fresh Result from the constant 13, so no Result instance is
            ' shared between accesses.
            Dim res As Result = IntegerType.Result(13)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternLightDown"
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
            ' The lookup id places this constant as a child of the excel.xlpattern id.
            Return "excel.xlpattern.xlpatternlightdown"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The constant image key, not xlpattern, is reported for this resolver.
            Return "constant"
        End Get
    End Property
End Class
