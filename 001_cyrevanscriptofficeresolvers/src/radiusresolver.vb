' Exposes Radius on glow-format subjects as a double that can be read and written. The one action
' accepts only a previous result of the glow-format type. On a set it converts the accessor's
' value with DoubleVal and assigns it to the native Radius; on a get it reads Radius and wraps it
' as a double result. Both paths mark the accessor resolved before returning its result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class RadiusResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_glowformat_radius
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("glowformat", attributes, OfficeGlowFormatType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Dispatch depends only on the previous result's type id, which is the same id passed
            ' to the base constructor and reported by SubjectTypeIds.
            If accessor.prev.result.TypeId = OfficeGlowFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' DoubleVal converts the script value before assignment, so the native object
                ' receives a Double.
                Dim value As Double = accessor.value.DoubleVal

                Dim nativeSubject = accessor.prev.result.Obj
                nativeSubject.Radius = value

                ' The glow format, not the new radius, becomes the result, so a following link
                ' still addresses the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeResult = nativeSubject.Radius

                ' Wrapping the value as DoubleType gives the next link a type id it can match.
                accessor.result = DoubleType.Result(nativeResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_glowformat_radius(0)
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Radius"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeGlowFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.radius"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "radius"
        End Get
    End Property
End Class
