' Adds the constant xlSmartTagControlSeparator, read from an ExcelXlSmartTagControlTypeType
' subject and evaluated to the integer 5. The class becomes available to the host through its MEF
' IElementResolver export. Its one action works in two steps: CanHandle checks that the access has
' no parameters, and Execute creates the integer result and flags the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSmartTagControlSeparatorResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' Adds one action flagged Top; the type resolvers use None for theirs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Top)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSmartTagControlSeparator"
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
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsmarttagcontroltype.xlsmarttagcontrolseparator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The shared image key constant marks this as a constant resolver, alongside its siblings.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .xlSmartTagControlSeparator
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSmartTagControlTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only when Has0Params is true and declines everything else.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' IntegerType.Result wraps 5, which is stored as the accessor's result with resolved set;
        ''' that stored value is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
