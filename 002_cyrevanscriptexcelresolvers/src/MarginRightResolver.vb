' Connects scripts to the right margin of Excel text frames, reading or assigning it as a double.
' The exported resolver names both TextFrame and TextFrame2 as subjects and registers one nested
' action for each. For a given element, the action whose CanHandle matches the previous result's
' type id runs Execute. Execute branches on isSettingValue: it writes MarginRight and passes the
' frame on, or it reads MarginRight and returns it as a double result.
Imports cyrevan.script.common
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition

'''<summary> MarginRightResolver </summary>
<Export(GetType(IElementResolver))>
Public Class MarginRightResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers both actions; their CanHandle tests are mutually exclusive, so registration order
    ''' does not decide which one runs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_textframe_marginright = New action_textframe_marginright(0)
        _actions.Add(action_textframe_marginright)
        Dim action_textframe2_marginright = New action_textframe2_marginright(0)
        _actions.Add(action_textframe2_marginright)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MarginRight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated pair of subject ids; it must stay in step with the two actions
            ' registered in InitializeMetadata.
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
            Return "excel.marginright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "marginright"
        End Get
    End Property


    Public Class action_textframe_marginright
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous result is a TextFrame; TextFrame2 subjects are left to the
        ''' sibling action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Assigning returns the previous result unchanged as this step's result, so a chained
            ' step sees the frame again. Reading wraps MarginRight in DoubleType.Result.
            If accessor.isSettingValue Then
                Dim doubleVal = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.MarginRight = doubleVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.MarginRight

                accessor.result = DoubleType.Result(value)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_textframe2_marginright
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Mirrors the TextFrame test with the TextFrame2 id, the same id given as subject in this
        ''' action's constructor.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Identical to the TextFrame action apart from the subject type. Because MarginRight is
        ''' reached by member name on the object, one body serves both frame types.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim doubleVal = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.MarginRight = doubleVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.MarginRight

                accessor.result = DoubleType.Result(value)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
