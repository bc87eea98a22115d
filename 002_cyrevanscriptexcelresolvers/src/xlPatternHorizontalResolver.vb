' Provides xlPatternHorizontal as a fixed integer member of the ExcelXlPatternType.Id subject. The
' constructor passes the subject and result type ids to the base action, and CanHandle gates
' Execute on the accessor having no parameters. Execute ignores the resolver, scope and context
' arguments and writes a new integer Result of -4128 into the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternHorizontalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action list is filled here in InitializeMetadata, so this is the only action the
        ' resolver offers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the action name noparam, the subject type ExcelXlPatternType.Id
            ' and the result type IntegerType.Id, matching SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' The value is negative; -4128 is passed to IntegerType.Result exactly as written,
            ' with no sign handling.
            Dim res As Result = IntegerType.Result(-4128)
            accessor.result = res
            ' Setting resolved after result means the accessor holds its value before it is
            ' flagged as done.
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternHorizontal"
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
            ' The Id is lowercase and dotted, placing this constant under excel.xlpattern.
            Return "excel.xlpattern.xlpatternhorizontal"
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
