' Exposes the LinkToContent flag of an Office document property to scripts as a Boolean element
' that can be read or assigned. MEF exports the class as an IElementResolver so the host can
' discover it. InitializeMetadata registers one nested action. The action's CanHandle accepts a
' step when the preceding result carries the document-property type id, and its Execute then reads
' or writes the flag on the wrapped object through late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LinkToContentResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Created with no attributes; the action's constructor fixes the subject and result type
        ' ids, which match SubjectTypeIds and ResultTypeIds below.
        Dim action_documentproperty_linktocontent As New action_documentproperty_linktocontent(ResolverActionAttributes.None)
        Me._actions.Add(action_documentproperty_linktocontent)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LinkToContent"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeDocumentPropertyType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.linktocontent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return LinkToContentResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "linktocontent"
        End Get
    End Property

    Public Class action_documentproperty_linktocontent
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matching depends on accessor.prev.result, so this relies on the previous step having
        ''' already produced a typed result.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            ' On assignment the previous wrapper becomes the result, so the chain stays on the
            ' same document property; on read the value is wrapped as a Boolean result.
            If accessor.isSettingValue Then
                Dim val As String
                val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                subject = accessor.prev.result.Obj
                subject.LinkToContent = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                subject = accessor.prev.result.Obj
                obj = subject.LinkToContent
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
