' Exposes the VerticalAnchor property of Excel TextFrame2 objects to the script engine through one
' exported resolver holding a single action. The action accepts a step whose previous result has
' the TextFrame2 type id. It then either writes a string value to VerticalAnchor and passes the
' same object on, or reads the anchor and wraps it as an office MsoVerticalAnchor result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports office = cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class VerticalAnchorResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VerticalAnchor"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only placeholder {1} is used, so the comma in argument {0} has no effect and the
            ' string is just the TextFrame2 type id.
            Return _
                String.Format("{1}", _
                    ",", _
                    ExcelTextFrame2Type.Id)
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Likewise yields only the office vertical anchor type id, reached through the office
            ' namespace alias.
            Return String.Format("{1}", ",", office.OfficeMsoVerticalAnchorType.Id)
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.verticalanchor"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "verticalanchor"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The single registered action must use the same subject id as SubjectTypeIds for this
        ' resolver to cover TextFrame2.
        Dim action_textframe2_verticalanchor = New action_textframe2_verticalanchor(0)
        _actions.Add(action_textframe2_verticalanchor)
    End Sub

    Public Class action_textframe2_verticalanchor
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, office.OfficeMsoVerticalAnchorType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is unquoted and assigned as a String, leaving conversion to the anchor
                ' setter; the set path returns the previous result so chaining continues on the
                ' text frame.
                Dim verticalanchorStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAnchor = verticalanchorStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalanchor = obj.VerticalAnchor

                ' Reads are wrapped in the office anchor type, matching the result type given to
                ' the base constructor.
                accessor.result = office.OfficeMsoVerticalAnchorType.Result(verticalanchor)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
