' Reads and writes LinkSource on a document property as a string. The MEF-exported resolver has
' one action, which accepts a previous result of OfficeDocumentPropertyType.Id. Reads fetch the
' property through late binding and convert it with CStr before wrapping it as a StringType
' result. Assignment takes the accessor's string view, passes it through
' ScriptUtils.UndoubleQuotes and writes it back, leaving the document property as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LinkSourceResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        'documentProperty.LinkSource
        Dim action As New action_documentproperty_linksource(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LinkSource"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeDocumentPropertyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reads always produce StringType; after an assignment, the result is the document property
    ''' itself.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.linksource"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "linksource"
        End Get
    End Property

    Public Class action_documentproperty_linksource
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the document property type id is accepted; any other previous result makes
            ' CanHandle return False.
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Assignment branch, taken when the accessor's isSettingValue flag is set.
            If accessor.isSettingValue Then
                ' StrVal gives the string view of the incoming value, which passes through
                ' ScriptUtils.UndoubleQuotes before the late-bound write.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim prevValue As Object = accessor.prev.result.Obj

                prevValue.LinkSource = value

                ' Returning the previous result keeps the document property as the current subject
                ' after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevValue As Object = accessor.prev.result.Obj

                ' Late-bound read. CStr turns the returned Object into a String before wrapping
                ' and raises if the value cannot convert.
                Dim value As Object = prevValue.LinkSource
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
