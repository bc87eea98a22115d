' Provides xlPatternSemiGray75 as an integer constant on the ExcelXlPatternType.Id subject. MEF
' exports the class as an IElementResolver, and InitializeMetadata adds its one action, which
' accepts only parameterless access. When executed, that action creates an IntegerType Result
' holding 10, assigns it to accessor.result, flags the accessor resolved and returns the result.
' The class properties report the name, the dotted Id, the integer result type and the constant
' image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternSemiGray75Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is marked Property before being added to the inherited _actions list.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the accessor's parameter count matters here; the resolver, scope and context
        ''' arguments are unused.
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

            ' For an argument-free access, the result holds 10 and the accessor is marked
            ' resolved.
            Dim res As Result = IntegerType.Result(10)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternSemiGray75"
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
            ' Lowercasing the name and prefixing it with excel.xlpattern gives this key.
            Return "excel.xlpattern.xlpatternsemigray75"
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
