' Gives scripts a Degree element on an Excel linear gradient, which they can read as a Double or
' assign. The exported resolver registers one action in InitializeMetadata. That action takes a
' step only when the previous step's result carries the linear-gradient type id. Its Execute then
' either writes the incoming value to the wrapped object's Degree property or reads it back, using
' late binding on an Object. The action declares no parameters, because a write takes its value
' from accessor.value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DegreeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The action is built with Nothing for its attributes and has no parameters added, unlike
    ''' actions whose value comes in as an argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_lineargradient_degree(Nothing)
        Me._actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Degree"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLinearGradientType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property


    ''' <summary>
    ''' TypeId returns this shared value, so the static id and the instance id cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.degree"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "degree"
        End Get
    End Property

    Public Class action_lineargradient_degree
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here mirror the resolver's SubjectTypeIds and
            ' ResultTypeIds, so change them together.
            MyBase.New("lineargradient", attributes, ExcelLinearGradientType.Id, DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result decides the match; nothing about the value
            ' being set is checked here.
            If accessor.prev.result.TypeId = ExcelLinearGradientType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The COM property receives the Double itself, not text.
                Dim str As Double = accessor.value.DoubleVal
                Dim obj3 As Object = accessor.prev.result.Obj
                obj3.Degree = str
                ' A write hands back the gradient step itself, not the Double, so a following step
                ' still operates on the gradient.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj2 As Object = accessor.prev.result.Obj
                Dim obj As Object = obj2.Degree

                ' A read wraps whatever the property returns as a Double result.
                accessor.result = DoubleType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
