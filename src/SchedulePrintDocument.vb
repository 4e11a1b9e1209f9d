Imports System.Drawing.Printing



''' <summary>
''' A print document that holds the lines to print in Lines. LineIndex and PageCount are plain stored
''' values.
''' </summary>
Public Class SchedulePrintDocument
    Inherits System.Drawing.Printing.PrintDocument
    Private m_text() As String


#Region "globals"
    Private Textcount As Integer
    Private m_bitnum As Integer

#End Region
    Property Lines() As String()
        Get


            Return m_text

        End Get
        Set(ByVal Value() As String)


            m_text = Value

        End Set
    End Property


    Property LineIndex() As Integer
        Get

            Return Textcount

        End Get
        Set(ByVal Value As Integer)
            Textcount = Value

        End Set
    End Property

    Property PageCount() As Integer
        Get

            Return m_bitnum

        End Get
        Set(ByVal Value As Integer)
            m_bitnum = Value

        End Set
    End Property

    ''' <summary>
    ''' The constructor stores the given array through Lines.
    ''' </summary>
    Sub New(ByVal text() As String)
        'Set the text to the internal variable.
        Lines = text

    End Sub


End Class
