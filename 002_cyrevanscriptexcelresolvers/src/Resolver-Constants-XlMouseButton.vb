' Exposes the XlMouseButton enumeration and its three members to the script resolver system as
' MEF-exported element resolvers. The enumeration resolver takes an Excel-typed subject and
' returns a valueless Result typed ExcelXlMouseButtonType.Id. That type id is the subject type
' declared by the xlNoButton, xlPrimaryButton and xlSecondaryButton resolvers, so these members
' resolve on what the enumeration produces. Each resolver adds one nested action in
' InitializeMetadata; the action accepts only parameterless accesses, and Execute stores its
' Result on the accessor, sets resolved and returns it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported under IElementResolver so a MEF container importing that contract finds it; each
''' resolver in this file is exported the same way.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlMouseButtonResolver
    '
    ' Reference: Excel Application XlMouseButton Enumeration (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registered with None, whereas each member constant below registers its action as Queriable.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlMouseButton"
        End Get
    End Property


    ''' <summary>
    ''' Produces the enumeration type, the same id each member resolver declares as its subject.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlMouseButtonType.Id
        End Get
    End Property


    ''' <summary>
    ''' Sits directly on Excel-typed subjects, the level above the member constants.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId below returns this shared id, so code holding no instance and code holding one see
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmousebutton"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Uses the enumeration's own name as its image key, while the members use constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlmousebutton"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Excel type in, enumeration type out; this mirrors SubjectTypeIds and ResultTypeIds
            ' above and should change together with them.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlMouseButtonType.Id)
        End Sub


        ''' <summary>
        ''' Only a bare reference is accepted; an access carrying any parameter makes this return
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is set on this Result, so resolving the enumeration yields just a type for
            ' the member resolvers to apply to.
            Dim result As New Result()
            result.TypeId = ExcelXlMouseButtonType.Id

            ' Writing to the accessor and flagging it resolved happen before the return, so the
            ' accessor reflects the outcome even if the return value is ignored.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


<Export(GetType(IElementResolver))>
Public Class xlNoButtonResolver
    '
    ' Reference: Excel XlMouseButton xlNoButton Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Member constants follow identical wiring; only the literal in Execute differs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoButton"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMouseButtonType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmousebutton.xlnobutton"
        End Get
    End Property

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
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the enumeration type and result is an integer, matching this resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlMouseButtonType.Id, IntegerType.Id)
        End Sub


        ''' <summary>
        ''' Zero parameters returns True; any parameters return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Yields 0; the three mouse-button members return 0, 1 and 2 for no, primary and
            ' secondary button.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Same pattern as xlNoButton, differing only in name, id and the value 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPrimaryButtonResolver
    '
    ' Reference: Excel XlMouseButton xlPrimaryButton Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPrimaryButton"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMouseButtonType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmousebutton.xlprimarybutton"
        End Get
    End Property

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
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlMouseButtonType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: a parameterless reference to xlPrimaryButton passes CanHandle and
            ' reaches this line, producing an integer Result of 1.
            Dim result As Result = IntegerType.Result(1)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Same pattern again, with the value 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlSecondaryButtonResolver
    '
    ' Reference: Excel XlMouseButton xlSecondaryButton Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSecondaryButton"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMouseButtonType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmousebutton.xlsecondarybutton"
        End Get
    End Property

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
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlMouseButtonType.Id, IntegerType.Id)
        End Sub


        ''' <summary>
        ''' Same parameter rule as the other members: a bare reference is accepted and anything with
        ''' arguments is refused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields the fixed integer 2 regardless of scope or context.
            Dim result As Result = IntegerType.Result(2)

            ' Result and resolved flag are set on the accessor before returning that same result.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
