' Exposes the BaselineOffset property of Office Font2 objects as a readable and assignable numeric
' script element, exported through MEF as an IElementResolver. Its single action accepts a step
' only when the previous result's type id is Font2. Execute either writes the accessor's double
' value into the property and keeps the Font2 as the step result, or reads the property and wraps
' it as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' BaselineOffset-property Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BaselineOffsetResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_font2_baselineoffset As New action_font2_baselineoffset((0))
        _actions.Add(action_font2_baselineoffset)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaselineOffset"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' DoubleType applies to reads; after an assignment the step's type id is the Font2
            ' type.
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.baselineoffset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "baselineoffset"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for font2
    ''' </summary>
    Public Class action_font2_baselineoffset
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeFont2Type.Id Then Return True

            'This accessor BaselineOffset cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the string and tri-state setters, the value comes straight from DoubleVal
                ' with no ScriptUtils.UndoubleQuotes step, so the number is assigned exactly as
                ' the accessor exposes it.
                Dim value = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.BaselineOffset = value
                ' For example, assigning 0.3 stores 0.3 in BaselineOffset, and the step result is
                ' still the Font2 subject, so a further Font2 element can follow.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim res = obj.BaselineOffset
                ' The read value is wrapped with DoubleType.Result; a stored 0.3 comes back as a
                ' double result of 0.3.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class

End Class
