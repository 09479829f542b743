Option Strict Off
Option Explicit On
''' <summary>
''' One macro record. Field1 to Field31 match the 31 fields read in order from a macro file, and
''' Field32 is the last field of each record. The values are stored exactly as read, with no
''' trimming, padding or width check.
''' </summary>
Public Class clsSCN
    ''' <summary>
    ''' The backing fields start as Nothing, not empty strings, until Add assigns them.
    ''' </summary>
    Private mvarField1 As String
    ''' <summary>
    ''' Each backing field is read and written only by its matching property below, and no other
    ''' code in the class touches them, so a property is the one place to add a check for its field.
    ''' </summary>
    Private mvarField2 As String
    Private mvarField3 As String
    Private mvarField4 As String
    Private mvarField5 As String
    Private mvarField6 As String
    Private mvarField7 As String
    Private mvarField8 As String
    Private mvarField9 As String
    Private mvarField10 As String
    Private mvarField11 As String
    Private mvarField12 As String
    Private mvarField13 As String
    Private mvarField14 As String
    Private mvarField15 As String
    Private mvarField16 As String
    Private mvarField17 As String
    Private mvarField18 As String
    Private mvarField19 As String
    Private mvarField20 As String
    Private mvarField21 As String
    Private mvarField22 As String
    Private mvarField23 As String
    Private mvarField24 As String
    Private mvarField25 As String
    Private mvarField26 As String
    Private mvarField27 As String
    Private mvarField28 As String
    Private mvarField29 As String
    Private mvarField30 As String
    Private mvarField31 As String
    ''' <summary>
    ''' mvarField32 pairs with Field32, the first property declared. The properties run from 32 down
    ''' to 1 while these fields run upward, which changes reading order only, not behaviour.
    ''' </summary>
    Private mvarField32 As String

    ''' <summary>
    ''' The only field with no old fixed width listed in the reader.
    ''' </summary>
    Public Property Field32() As String
        Get

            ' Assigning to the property name sets the Get's return value rather than calling the
            ' property again. The Get then reaches End Get and returns mvarField32, which is
            ' Nothing when no Set has run.
            Field32 = mvarField32

        End Get
        Set(value As String)

            ' The setter keeps whatever reference arrives, Nothing included, so a later Get can
            ' still give Nothing even after a Set. .NET strings are immutable, so holding the
            ' caller's string lets no later change leak in.
            mvarField32 = value

        End Set
    End Property
    ''' <summary>
    ''' Field31 and the properties after it that have no comment share one pattern: a plain read of
    ''' the backing field and a plain write, with no conversion, trimming or event.
    ''' </summary>
    Public Property Field31() As String
        Get

            Field31 = mvarField31

        End Get
        Set(value As String)

            ' With Option Strict Off, a caller may assign a number or other non-string value here
            ' and VB converts it before the Set runs. A value that cannot convert raises an error
            ' at the call site, not in this class.
            mvarField31 = value

        End Set
    End Property
    Public Property Field30() As String
        Get

            Field30 = mvarField30

        End Get
        Set(value As String)

            mvarField30 = value

        End Set
    End Property
    Public Property Field29() As String
        Get

            Field29 = mvarField29

        End Get
        Set(value As String)

            mvarField29 = value

        End Set
    End Property
    Public Property Field28() As String
        Get

            Field28 = mvarField28

        End Get
        Set(value As String)

            mvarField28 = value

        End Set
    End Property
    Public Property Field27() As String
        Get

            Field27 = mvarField27

        End Get
        Set(value As String)

            mvarField27 = value

        End Set
    End Property
    Public Property Field26() As String
        Get

            ' Callers testing for a missing value must allow for Nothing. VB's = "" comparison
            ' treats Nothing as empty, but calling .Length or .Trim on the returned value throws
            ' NullReferenceException.
            Field26 = mvarField26

        End Get
        Set(value As String)

            mvarField26 = value

        End Set
    End Property
    Public Property Field25() As String
        Get

            Field25 = mvarField25

        End Get
        Set(value As String)

            mvarField25 = value

        End Set
    End Property
    Public Property Field24() As String
        Get

            Field24 = mvarField24

        End Get
        Set(value As String)

            mvarField24 = value

        End Set
    End Property
    Public Property Field23() As String
        Get

            Field23 = mvarField23

        End Get
        Set(value As String)

            mvarField23 = value

        End Set
    End Property
    Public Property Field22() As String
        Get

            Field22 = mvarField22

        End Get
        Set(value As String)

            mvarField22 = value

        End Set
    End Property
    Public Property Field21() As String
        Get

            Field21 = mvarField21

        End Get
        Set(value As String)

            mvarField21 = value

        End Set
    End Property
    Public Property Field20() As String
        Get

            ' Reading a property changes no state, so getters may be called in any order and any
            ' number of times. Only the setters change the record.
            Field20 = mvarField20

        End Get
        Set(value As String)

            mvarField20 = value

        End Set
    End Property
    ''' <summary>
    ''' Old fixed width 40. A longer value is kept whole.
    ''' </summary>
    Public Property Field19() As String
        Get

            ' The getter returns the stored string unchanged, so code that needs at most 40
            ' characters must cut or check the value itself.
            Field19 = mvarField19

        End Get
        Set(value As String)

            mvarField19 = value

        End Set
    End Property
    Public Property Field18() As String
        Get

            Field18 = mvarField18

        End Get
        Set(value As String)

            mvarField18 = value

        End Set
    End Property
    Public Property Field17() As String
        Get

            Field17 = mvarField17

        End Get
        Set(value As String)

            mvarField17 = value

        End Set
    End Property
    Public Property Field16() As String
        Get

            Field16 = mvarField16

        End Get
        Set(value As String)

            ' A second Set replaces the earlier value outright. The class keeps no history, so the
            ' last write wins, whatever order the fields are filled in.
            mvarField16 = value

        End Set
    End Property
    Public Property Field15() As String
        Get

            Field15 = mvarField15

        End Get
        Set(value As String)

            mvarField15 = value

        End Set
    End Property
    Public Property Field14() As String
        Get

            Field14 = mvarField14

        End Get
        Set(value As String)

            mvarField14 = value

        End Set
    End Property
    Public Property Field13() As String
        Get

            Field13 = mvarField13

        End Get
        Set(value As String)

            mvarField13 = value

        End Set
    End Property
    Public Property Field12() As String
        Get

            Field12 = mvarField12

        End Get
        Set(value As String)

            mvarField12 = value

        End Set
    End Property
    Public Property Field11() As String
        Get

            Field11 = mvarField11

        End Get
        Set(value As String)

            mvarField11 = value

        End Set
    End Property
    Public Property Field10() As String
        Get

            Field10 = mvarField10

        End Get
        Set(value As String)

            mvarField10 = value

        End Set
    End Property
    ''' <summary>
    ''' Set through field9 in clsSCNs.Add; the lower-case name reaches this property.
    ''' </summary>
    Public Property Field9() As String
        Get

            Field9 = mvarField9

        End Get
        Set(value As String)

            ' A value of Nothing is stored as given. A record filled by name this way can
            ' therefore hold Nothing in some fields and strings in others.
            mvarField9 = value

        End Set
    End Property
    Public Property Field8() As String
        Get

            Field8 = mvarField8

        End Get
        Set(value As String)

            mvarField8 = value

        End Set
    End Property
    Public Property Field7() As String
        Get

            Field7 = mvarField7

        End Get
        Set(value As String)

            mvarField7 = value

        End Set
    End Property
    Public Property Field6() As String
        Get

            Field6 = mvarField6

        End Get
        Set(value As String)

            mvarField6 = value

        End Set
    End Property
    Public Property Field5() As String
        Get

            Field5 = mvarField5

        End Get
        Set(value As String)

            mvarField5 = value

        End Set
    End Property
    Public Property Field4() As String
        Get

            Field4 = mvarField4

        End Get
        Set(value As String)

            mvarField4 = value

        End Set
    End Property
    Public Property Field3() As String
        Get

            Field3 = mvarField3

        End Get
        Set(value As String)

            mvarField3 = value

        End Set
    End Property
    Public Property Field2() As String
        Get

            ' The getter makes no copy and does no formatting, so two reads with no Set between
            ' them return the same string instance.
            Field2 = mvarField2

        End Get
        Set(value As String)

            mvarField2 = value

        End Set
    End Property
    ''' <summary>
    ''' Old fixed width 18. A longer value is kept whole.
    ''' </summary>
    Public Property Field1() As String
        Get

            ' A new clsSCN read before any Set gives Nothing here. That value still compares equal
            ' to "" under VB's = operator.
            Field1 = mvarField1

        End Get
        Set(value As String)

            ' Assigning "" replaces the initial Nothing with an empty string. Both pass VB's = ""
            ' test, but only "" is safe for string member calls such as .Length.
            mvarField1 = value

        End Set
    End Property
End Class
