Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' Exporting under the IElementResolver contract lets a MEF composition container find and create
''' this resolver without explicit registration.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoTabStopCenterResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Registers exactly one action, so every access to this constant is served by action_noparam.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' IsConstants, because the value is fixed. MsoTabStopTypeResolver passes None.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    ''' <summary>
    ''' Id is a literal and is not computed from Name, so renaming here means editing Id by hand.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTabStopCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTabStopTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' MsoTabStopTypeResolver.Id followed by the lower-cased Name.
            Return "office.msotabstoptype.msotabstopcenter"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so lookups by type and by instance give the same key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Tab stop type in and integer out, in the order of SubjectTypeIds and ResultTypeIds.
            ' Change both together.
            MyBase.New("noparam", attributes, OfficeMsoTabStopTypeType.Id, common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the argument count is checked; resolver, scope and context are ignored, so any
        ''' tab-stop subject is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Returns False whenever the access passes arguments.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Every call builds a fresh integer Result of 2 and keeps no state between calls.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' Center is 2, between msoTabStopLeft (1) and msoTabStopRight (3).
            result = common.IntegerType.Result(2)

            ' The result is stored before resolved is set, so code that sees resolved as True also
            ' finds a result on the accessor.
            accessor.result = result
            accessor.resolved = True
            ' Returns the same object stored on the accessor, so callers may read either one.
            Return accessor.result
        End Function


    End Class


End Class
