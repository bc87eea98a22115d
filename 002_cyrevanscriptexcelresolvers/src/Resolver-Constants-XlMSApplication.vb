Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for xlMicrosoftAccess. Its subject is ExcelXlMSApplicationType, so it is reached
''' from that group rather than from ExcelType directly.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlMicrosoftAccessResolver
    '
    ' Reference: Excel XlMSApplication xlMicrosoftAccess Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Override of the base metadata hook; it creates the only action this class defines.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Queriable, like every constant; the group resolvers use None.
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        ' Without this Add, this resolver puts no action into the base class's _actions list,
        ' since no other member of the class creates one.
        _actions.Add(action_get)
    End Sub


    ''' <summary>
    ''' The shared Id below is this Name lowercased under the excel.xlmsapplication prefix, so a
    ''' rename touches both.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMicrosoftAccess"
        End Get
    End Property


    ''' <summary>
    ''' Must equal the last argument given to MyBase.New in action_noparam, since both describe the
    ''' same integer result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMSApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read from the class without an instance, the same way the
    ''' constructors below read ExcelXlMSApplicationType.Id and IntegerType.Id.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmsapplication.xlmicrosoftaccess"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance id and the type-level id cannot differ.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same image key as the other two XlMSApplication constants.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver declares its own nested action_noparam; the name repeats across classes
    ''' without clashing because each is scoped to its outer class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids must equal SubjectTypeIds and ResultTypeIds above; change
            ' them together.
            MyBase.New("noparam", attributes, ExcelXlMSApplicationType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not read; the answer depends only on the
        ''' accessor's argument count.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Handles only the zero-argument form.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Writes the result onto the accessor and returns that same object, so code that reads
        ''' accessor.result and code that uses the return value see one Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 4. The application codes in this file are 3, 4 and 5, and they are not listed in
            ' value order.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True

            ' Returns accessor.result rather than the local, which here refers to the same Result.
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Resolver for xlMicrosoftFoxPro.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlMicrosoftFoxProResolver
    '
    ' Reference: Excel XlMSApplication xlMicrosoftFoxPro Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same setup as xlMicrosoftAccess: one Queriable action and no others.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMicrosoftFoxPro"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Subject is the XlMSApplication group type, so this constant is reached from that group, as
    ''' with the other two constants here.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMSApplicationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the lowercased Name under "excel.xlmsapplication."; rename both together.
            Return "excel.xlmsapplication.xlmicrosoftfoxpro"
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
            ' Argument order is action name, attributes, subject type id, then result type id.
            MyBase.New("noparam", attributes, ExcelXlMSApplicationType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Takes no input from its arguments; every call stores IntegerType.Result(5) on the
        ''' accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 5, the highest code here.
            Dim result As Result = IntegerType.Result(5)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Resolver for xlMicrosoftMail.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlMicrosoftMailResolver
    '
    ' Reference: Excel XlMSApplication xlMicrosoftMail Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        ' Registers the single Queriable action, the same pattern as the other XlMSApplication
        ' constants.
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMicrosoftMail"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMSApplicationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased form of Name under the group prefix, the same rule as the other two Ids.
            Return "excel.xlmsapplication.xlmicrosoftmail"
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
            MyBase.New("noparam", attributes, ExcelXlMSApplicationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a call with no arguments; any argument makes this action decline.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 3, the lowest of the three codes in this file.
            Dim result As Result = IntegerType.Result(3)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
