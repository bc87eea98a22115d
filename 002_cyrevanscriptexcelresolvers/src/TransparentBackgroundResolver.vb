' Maps the TransparentBackground setting of an Excel picture format to scripts, as a tri-state
' value from the Office type set. The extra import of cyrevan.script.office provides
' OfficeMsoTriStateType, which is used both as the declared result type and to wrap values that
' are read. As elsewhere, one nested action is registered at initialisation. That action runs only
' after CanHandle sees a picture format result from the previous accessor step, and it works on
' that step's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class TransparentBackgroundResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with no parameters; the setting is reached as a plain property of the picture
        ' format.
        Dim a_transparentbackground As New action_pictureformat_transparentbackground(Nothing)
        Me._actions.Add(a_transparentbackground)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TransparentBackground"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPictureFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type comes from the Office library rather than the common script types.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transparentbackground"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transparentbackground"
        End Get
    End Property


    Class action_pictureformat_transparentbackground : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id, OfficeMsoTriStateType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the picture format type id is accepted; other subjects return False.
            If accessor.prev.result.TypeId = ExcelPictureFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An assignment takes accessor.value.AnyVal, an untyped value, passes it through
            ' UndoubleQuotes, and stores it. The picture format result is kept as the chain's
            ' result. A read converts the property with OfficeMsoTriStateType.Result.
            If accessor.isSettingValue Then
                Dim set_prop = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim src_obj = accessor.prev.result.Obj
                src_obj.TransparentBackground = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.TransparentBackground
                accessor.result = OfficeMsoTriStateType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
