' Lets scripts read and write the NameOther property of a font2 object. The class is exported
' through MEF as an IElementResolver, so it is discovered without explicit registration.
' InitializeMetadata adds the lone nested action to the inherited _actions list. That action
' handles a step only when the previous result's type id is OfficeFont2Type.Id. Execute then reads
' the property into a string result or stores the supplied string in it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class NameOtherResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action gets Nothing for its attributes; the "font2" key and the font2 and string
        ' type ids passed to the base constructor identify it.
        Dim action1 As New action_font2_nameother(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NameOther"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.nameother"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "nameother"
        End Get
    End Property

    Public Class action_font2_nameother
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The choice rests only on the type id of the preceding step's result; the other
            ' arguments are unused here.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script's value is taken as a string and stripped by
                ' ScriptUtils.UndoubleQuotes before being written.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                With accessor.prev.result.Obj
                    .NameOther = val
                End With
                ' A write leaves the font2 object as the result instead of the string, so the
                ' chain can go on to other members of the same font.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val As String
                With accessor.prev.result.Obj
                    val = .NameOther
                End With
                ' A read wraps the property text as a StringType result, agreeing with
                ' ResultTypeIds.
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
