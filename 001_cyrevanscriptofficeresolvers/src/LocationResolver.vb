' Reads the location of a custom XML schema object as a script property. The MEF-exported resolver
' registers one parameterless action in InitializeMetadata. CanHandle accepts a step only when the
' previous result has the custom XML schema type id. Execute reads the member late-bound from that
' result's object and wraps it as a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LocationResolver
    Inherits AbstractOfficeResolver

    Public Class action_customxmlschema_location
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so this always reads the member and never assigns it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            ' Typed String, so the late-bound value is converted on assignment; a value that
            ' cannot be converted throws InvalidCastException before resolved is set.
            Dim result As String
            result = parent.Location
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_customxmlschema_location(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Location"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLSchemaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.location"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance key and the type-level key are the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "location"
        End Get
    End Property
End Class
