' Reads and assigns the left margin of Excel text frames for scripts, as a double. Two nested
' actions cover the TextFrame and TextFrame2 types. They are registered together in
' InitializeMetadata and advertised together through SubjectTypeIds. The previous step's result
' type id decides which action's CanHandle succeeds. That action's Execute then either pushes the
' script's double into MarginLeft or wraps the member's current value, and marks the accessor
' resolved either way.
Imports cyrevan.script.common
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition

'''<summary> MarginLeftResolver </summary>
<Export(GetType(IElementResolver))>
Public Class MarginLeftResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Both actions are added here; dropping one would leave that frame type listed as a subject
    ''' with no action able to handle it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_textframe_marginleft = New action_textframe_marginleft(0)
        _actions.Add(action_textframe_marginleft)
        Dim action_textframe2_marginleft = New action_textframe2_marginleft(0)
        _actions.Add(action_textframe2_marginleft)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MarginLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Each id here corresponds to one action above; the two are joined with a comma into a
            ' single string.
            Return ExcelTextFrameType.Id & "," & ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.marginleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "marginleft"
        End Get
    End Property


    Public Class action_textframe_marginleft
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the classic TextFrame id only; anything else, including TextFrame2, returns
        ''' False here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On a write the result stays the frame from the previous step, so the assignment does
            ' not turn the chain into a number. On a read the margin becomes a DoubleType result.
            If accessor.isSettingValue Then
                ' DoubleVal is taken as given, with no range check before it reaches MarginLeft.
                Dim doubleVal = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.MarginLeft = doubleVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.MarginLeft

                accessor.result = DoubleType.Result(value)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_textframe2_marginleft
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the TextFrame2 id only, which is the subject this action registers with its base
        ''' class.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Same logic as the TextFrame action. The member is looked up by name on the previous
        ''' result's object, so only the subject type differs between the two actions.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim doubleVal = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.MarginLeft = doubleVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.MarginLeft

                accessor.result = DoubleType.Result(value)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
