' Exposes Excel constants to the script resolver system as plug-in element resolvers. One resolver
' stands for the XlMeasurementUnits enumeration itself, and four others each yield one fixed
' integer. Each resolver registers a single nested action in InitializeMetadata. When an access
' has no parameters, that action's CanHandle accepts it, and Execute writes a Result onto the
' accessor, marks it resolved and returns it. The enumeration resolver takes an Excel-typed
' subject and yields a Result that holds only ExcelXlMeasurementUnitsType.Id, which is the subject
' type the centimeter, inch and millimeter resolvers declare. The marker-style resolver follows
' the same pattern with ExcelXlMarkerStyleType as its subject.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container importing that contract discovers it without explicit registration; every
''' resolver in this file carries the same attribute.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlMarkerStyleXResolver
    '
    ' Reference: Excel XlMarkerStyle XlMarkerStyleX Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the one action this resolver offers to the inherited _actions list and flags it
    ''' Queriable, whereas the enumeration resolver further down registers its action with None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMarkerStyleX"
        End Get
    End Property


    ''' <summary>
    ''' Resolving this name yields an integer, the same result type id the nested action hands to
    ''' its base constructor; the two must be kept in agreement when either is changed.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' The resolver applies to subjects of the marker-style enumeration type, which is also the
    ''' subject id passed by the nested action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMarkerStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can use the id without an instance; TypeId returns this same string, so
    ''' both stay in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmarkerstyle.xlmarkerstylex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Every member-constant resolver in this file uses the key constant, while the enumeration
    ''' resolver uses its own lowercase name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver nests its own action class so the action can bind that resolver's subject and
    ''' result type ids and its fixed value.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments are the action name, the attributes chosen in InitializeMetadata,
            ' then the subject type id and the result type id, in that order.
            MyBase.New("noparam", attributes, ExcelXlMarkerStyleType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a bare reference to the constant: zero parameters returns True, while one
        ''' or more parameters returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The value is the literal -4168; resolver, scope and context are not consulted, so
            ' the outcome never varies between calls.
            Dim result As Result = IntegerType.Result(-4168)
            ' The result is stored on the accessor and flagged resolved before being returned, so
            ' callers can read the outcome from the accessor or from the return value and get the
            ' same object.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


<Export(GetType(IElementResolver))>
Public Class xlCentimetersResolver
    '
    ' Reference: Excel XlMeasurementUnits xlCentimeters Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Wiring is identical to the other member constants; only the integer that Execute produces
    ''' differs between them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCentimeters"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMeasurementUnitsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmeasurementunits.xlcentimeters"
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
            MyBase.New("noparam", attributes, ExcelXlMeasurementUnitsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Worked case: referencing xlCentimeters with no parameters passes CanHandle, and this
            ' line builds an integer Result of 1 that becomes accessor.result.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


<Export(GetType(IElementResolver))>
Public Class xlInchesResolver
    '
    ' Reference: Excel XlMeasurementUnits xlInches Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlInches"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMeasurementUnitsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmeasurementunits.xlinches"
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
            MyBase.New("noparam", attributes, ExcelXlMeasurementUnitsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Yields 0; the three measurement members here return 0 for inches, 1 for centimeters
            ' and 2 for millimeters.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' This resolver names the enumeration itself rather than one of its members, and it resolves to a
''' type instead of a number.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlMeasurementUnitsResolver
    '
    ' Reference: Excel Application XlMeasurementUnits Enumeration (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None, unlike the member constants, which all
        ' use Queriable.
        Dim action_get As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlMeasurementUnits"
        End Get
    End Property


    ''' <summary>
    ''' The result type is the enumeration type, which matches the SubjectTypeIds of the three
    ''' measurement member resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlMeasurementUnitsType.Id
        End Get
    End Property


    ''' <summary>
    ''' Applies to Excel-typed subjects, one level above the members, which take the enumeration
    ''' type as their subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmeasurementunits"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlmeasurementunits"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids are the reverse of the member actions': the Excel type goes
            ' in and the enumeration type comes out.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlMeasurementUnitsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The new Result gets no value, only a TypeId, so what this action produces is a typed
            ' placeholder whose type matches the members' subject.
            Dim result As New Result()
            result.TypeId = ExcelXlMeasurementUnitsType.Id

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


<Export(GetType(IElementResolver))>
Public Class xlMillimetersResolver
    '
    ' Reference: Excel XlMeasurementUnits xlMillimeters Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMillimeters"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMeasurementUnitsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmeasurementunits.xlmillimeters"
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
            MyBase.New("noparam", attributes, ExcelXlMeasurementUnitsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Yields 2, completing the three measurement units, which take the values 0, 1 and 2.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
