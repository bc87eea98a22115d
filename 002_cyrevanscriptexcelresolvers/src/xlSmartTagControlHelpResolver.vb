' Adds the constant xlSmartTagControlHelp, read from an ExcelXlSmartTagControlTypeType subject,
' which evaluates to the integer 3. The class reaches the host through its MEF IElementResolver
' export. It follows the same two-step sequence as its sibling constant resolvers: CanHandle
' admits only a parameterless access, and Execute produces the integer and marks the accessor
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSmartTagControlHelpResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' One Top-flagged action, matching the other xlSmartTagControl constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Top)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSmartTagControlHelp"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlSmartTagControlTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The dotted id places this constant under excel.xlsmarttagcontroltype, the Id of its parent
    ''' type resolver; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsmarttagcontroltype.xlsmarttagcontrolhelp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .xlSmartTagControlHelp
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSmartTagControlTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Any access with parameters returns False; only the bare form is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' IntegerType.Result(3) becomes the accessor's result, the resolved flag is set, and the
        ''' stored result is returned to the caller.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
