' Exposes xlPatternGrid as a constant on a subject typed ExcelXlPatternType.Id, the type of the
' result the XlPattern resolver produces. On parameterless access the nested action wraps 15 in an
' integer Result, stores it on the accessor, marks it resolved and returns it. Nothing depends on
' scope, context or earlier calls, so every access yields the value 15.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternGridResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Flagged with ResolverActionAttributes.Property, unlike the None flag that the XlPattern
        ' resolver uses for its own action.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any parameter on the accessor makes this return False, so an access such as
        ''' xlPatternGrid(1) is declined.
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

            ' The literal 15 is wrapped through IntegerType.Result, which keeps the value in line
            ' with the IntegerType.Id reported by ResultTypeIds.
            Dim res As Result = IntegerType.Result(15)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternGrid"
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
            ' The id is the parent id excel.xlpattern followed by the lowercased constant name.
            Return "excel.xlpattern.xlpatterngrid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the shared constant image key rather than the xlpattern key of the parent
            ' resolver.
            Return "constant"
        End Get
    End Property
End Class
