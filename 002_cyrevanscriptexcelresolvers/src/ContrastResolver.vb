' Reads or writes the Contrast value of two different Excel subjects, graphics and picture
' formats, through a single script element. The resolver is MEF-exported as an IElementResolver.
' InitializeMetadata registers two nested actions, one for each subject type, and SubjectTypeIds
' lists both ids joined by a comma. Each action tests only its own type id, so the previous chain
' result picks which action applies. Within either action, a set assigns the script's Double and
' keeps the subject as the result, while a get returns the property value as a Double result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ContrastResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The two actions are added one after the other, and each CanHandle tests a single type id
        ' of its own.
        Dim action As New action_graphic_contrast(0)
        Me._actions.Add(action)
        Dim action2 As New action_pictureformat_contrast(0)
        Me._actions.Add(action2)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Contrast"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The comma-joined string must list the same two ids the actions test; a subject type
            ' added here without an action, or the reverse, leaves the lists out of step.
            Return ExcelGraphicType.Id + "," + ExcelPictureFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.contrast"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "contrast"
        End Get
    End Property

    Class action_graphic_contrast
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: a previous result typed ExcelPictureFormatType.Id gets False here and
            ' True from action_pictureformat_contrast below.
            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Double is passed as a number, so the current culture plays no part.
                Dim argStr As Double = accessor.value.DoubleVal
                Dim subj As Object = accessor.prev.result.Obj
                subj.Contrast = argStr
                ' Assigning leaves the graphic as the chain result, so a later element still acts
                ' on the graphic.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj As Object = accessor.prev.result.Obj
                ' Read through late binding on the raw object, then wrapped as a Double.
                Dim result = subj.Contrast()
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Class action_pictureformat_contrast
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' This action accepts picture formats only; graphics are handled by the action above.
            If accessor.prev.result.TypeId = ExcelPictureFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Passed as a number, as above.
                Dim argStr As Double = accessor.value.DoubleVal
                Dim subj As Object = accessor.prev.result.Obj
                subj.Contrast = argStr
                ' As in the graphic action, the result after a set is the picture format itself.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj As Object = accessor.prev.result.Obj
                ' The late-bound read mirrors the graphic branch; only the subject type differs.
                Dim result = subj.Contrast()
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
