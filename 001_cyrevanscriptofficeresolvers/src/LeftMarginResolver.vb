' Lets scripts read and assign the LeftMargin of a ruler level as a double. InitializeMetadata
' registers one action for RulerLevel2 subjects, and CanHandle selects it by the previous result's
' type id. Execute branches on accessor.isSettingValue. Assignment writes DoubleVal to LeftMargin
' and keeps the ruler level as the result. Reading returns the margin wrapped as a Double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get RulerLevel2 LeftMargin
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LeftMarginResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'rulerlevel2
        '[leftmargin]
        '[leftmargin=obj]
        Dim action_rulerlevel2_leftmargin _
            = New action_rulerlevel2_leftmargin(ResolverActionAttributes.None)
        ' No parameters are added, so reading and assigning both route through this single action.
        _actions.Add(action_rulerlevel2_leftmargin)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LeftMargin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeRulerLevel2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.leftmargin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "leftmargin"
        End Get
    End Property

    Public Class action_rulerlevel2_leftmargin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the rulerlevel2 action name with the RulerLevel2 subject type and the
            ' Double result type.
            MyBase.New("rulerlevel2", attributes,
                OfficeRulerLevel2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Only the type id of the preceding result decides whether this action applies.
            If accessor.prev.result.TypeId = OfficeRulerLevel2Type.Id _
            Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The new margin is read as DoubleVal; a value of 18 is assigned as 18.0 with no
                ' conversion or range check here.
                Dim value = accessor.value.DoubleVal
                Dim subject = accessor.prev.result.Obj
                subject.LeftMargin = value
                ' The step's result stays the ruler level itself rather than the assigned margin.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.LeftMargin
                ' Reading wraps LeftMargin as a Double result and marks the accessor resolved.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class
