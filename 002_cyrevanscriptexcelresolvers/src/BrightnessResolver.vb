' Exposes the Brightness property of Excel graphic and picture-format objects to the script
' engine, for reading and for writing. MEF exports the resolver as an IElementResolver, and
' InitializeMetadata registers one nested action for each subject type. When a script is
' evaluated, each action's CanHandle checks the type of the previous element in the accessor
' chain, and Execute then reads or assigns the property by late binding on the wrapped object. A
' read yields a double result. A write passes the previous result through unchanged.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The Export attribute lets a MEF container find this class as an IElementResolver; without it the
''' resolver is never loaded into the engine.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BrightnessResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Fills the inherited _actions list, passing Nothing for each action's attributes; the two
    ''' subject types registered here match the ids listed in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_graphic_brightness As New action_graphic_brightness(Nothing)
        _actions.Add(_action_graphic_brightness)

        Dim _action_pictureformat_brightness As New action_pictureformat_brightness(Nothing)
        _actions.Add(_action_pictureformat_brightness)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Brightness"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins both subject type ids with a comma, in the same order the actions are
            ' registered, so one string names every type this resolver accepts.
            Return ExcelGraphicType.Id() + "," + ExcelPictureFormatType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.brightness"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "brightness"
        End Get
    End Property


    ''' <summary>
    ''' Handles Brightness when the element before it in the chain is a graphic.
    ''' </summary>
    Public Class action_graphic_brightness
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id(), DoubleType.Id())
        End Sub
        ''' <summary>
        ''' Matches only when the previous element's type id equals the graphic id; any other type
        ''' returns False, so the picture-format action can be tried instead.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId() = ExcelGraphicType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A write reads the assigned value as a Double and sets it on the underlying object
            ' through late binding, so a member the object lacks fails only at run time.
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim v1 As Object = accessor.prev.result.Obj()
                v1.Brightness = val
                ' Reusing the previous result keeps the graphic, not the number just written, as
                ' the current element after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v1 As Object = accessor.prev.result.Obj()
                Dim v2 As Object = v1.Brightness()
                ' A read wraps whatever the object returns in a double-typed result, which matches
                ' the type declared in ResultTypeIds.
                accessor.result = DoubleType.Result(v2)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write logic as the graphic action, selected when the previous element is a
    ''' picture format.
    ''' </summary>
    Public Class action_pictureformat_brightness
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id(), DoubleType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId() = ExcelPictureFormatType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim v1 As Object = accessor.prev.result.Obj()
                v1.Brightness = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v1 As Object = accessor.prev.result.Obj()
                Dim v2 As Object = v1.Brightness()
                accessor.result = DoubleType.Result(v2)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
