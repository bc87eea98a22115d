' Lets scripts read and write a Double Spacing property on two different subject types, Font2 and
' TextColumn2. InitializeMetadata registers one action for each type. The two actions have the
' same shape and differ only in the subject type id their CanHandle accepts. Whichever action
' accepts the element then either writes DoubleVal into Spacing or reads Spacing back as a Double
' result. In both cases it returns the subject object after a write.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SpacingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Each registered action accepts only its own subject type id. A Font2 subject goes to the
        ' first action and a TextColumn2 subject to the second.
        Dim action_font2_spacing = New action_font2_spacing(Nothing)
        _actions.Add(action_font2_spacing)
        Dim action_textcolumn2_spacing = New action_textcolumn2_spacing(Nothing)
        _actions.Add(action_textcolumn2_spacing)

    End Sub

    Public Class action_font2_spacing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first action is keyed "font2", with Font2 as the subject type and Double as the
            ' result type.
            MyBase.New("font2", attributes, OfficeFont2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts only a Font2 result from the previous element.
            Select Case accessor.prev.result.TypeId
                Case OfficeFont2Type.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' DoubleVal supplies the number; for example, a value of 2 writes 2.0 to the
                ' font's Spacing.
                Dim arg1 As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Spacing = arg1
                ' The element resolves to the Font2 subject, not to the assigned number.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.Spacing
                    ' A read wraps the font's Spacing value through DoubleType.Result.
                    accessor.result = DoubleType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_textcolumn2_spacing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The second action is keyed "textcolumn2", with TextColumn2 as the subject type and
            ' Double as the result type.
            MyBase.New("textcolumn2", attributes, OfficeTextColumn2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts only a TextColumn2 result from the previous element.
            Select Case accessor.prev.result.TypeId
                Case OfficeTextColumn2Type.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' DoubleVal supplies the number; for example, a value of 18 writes 18.0 to the
                ' column's Spacing.
                Dim arg1 As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Spacing = arg1
                ' After a set, the result stays the TextColumn2 subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.Spacing
                    ' A read wraps the column's Spacing value through DoubleType.Result.
                    accessor.result = DoubleType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Spacing"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject type ids are joined with a comma, one entry for each registered
            ' action.
            Return OfficeFont2Type.Id & "," & OfficeTextColumn2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.spacing"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "spacing"
        End Get
    End Property
End Class
