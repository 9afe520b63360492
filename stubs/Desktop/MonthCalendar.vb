' Stand-in for the third-party calendar control Pabo.Calendar.MonthCalendar (no registry serves it):
' the members the program uses, built on WinForms' own MonthCalendar. Marked dates are shown in
' bold; DayClick reports the clicked day as a short-date string, as the original does.

Namespace Pabo.Calendar

    Public Enum mcSelectionMode
        One = 1
    End Enum

    Public Class DayClickEventArgs
        Inherits EventArgs

        Private m_date As String

        Public Sub New(ByVal d As String)
            m_date = d
        End Sub

        Public ReadOnly Property [Date] As String
            Get
                Return m_date
            End Get
        End Property
    End Class

    Public Class DateItem
        Public Property [Date] As Date
        Public Property Range As Date
        ''' <summary>
        ''' This stub keeps the colour but never draws it, because MarqueDates only bolds the dates,
        ''' whereas Pabo's DateItem fills the day cell with this colour.
        ''' </summary>
        Public Property BackColor1 As Color
    End Class

    Public Class DateItemCollection
        Private ReadOnly m_owner As MonthCalendar
        Private ReadOnly m_items As New List(Of DateItem)

        Friend Sub New(ByVal owner As MonthCalendar)
            m_owner = owner
        End Sub

        Public Sub Add(ByVal item As DateItem)
            m_items.Add(item)
            m_owner.MarqueDates(m_items)
        End Sub

        Public Sub Clear()
            m_items.Clear()
            m_owner.MarqueDates(m_items)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_items.Count
            End Get
        End Property
    End Class

    ''' <summary>Month and year shown by the calendar.</summary>
    Public Class ActiveMonthProperties
        Private ReadOnly m_owner As MonthCalendar

        Friend Sub New(ByVal owner As MonthCalendar)
            m_owner = owner
        End Sub

        Public Property Month As Integer
            Get
                Return m_owner.SelectionStart.Month
            End Get
            Set(ByVal value As Integer)
                m_owner.AfficheMois(Year, value)
            End Set
        End Property

        Public Property Year As Integer
            Get
                Return m_owner.SelectionStart.Year
            End Get
            Set(ByVal value As Integer)
                m_owner.AfficheMois(value, Month)
            End Set
        End Property
    End Class

    ''' <summary>Appearance of one part of the calendar (header, footer, days...).</summary>
    Public Class PartProperties
        Private ReadOnly m_owner As MonthCalendar
        Private ReadOnly m_partie As String
        Private m_font As Font
        Private m_textColor As Color = Color.Black

        Friend Sub New(ByVal owner As MonthCalendar, ByVal partie As String)
            m_owner = owner
            m_partie = partie
        End Sub

        Public Property Font As Font
            Get
                Return If(m_font, m_owner.Font)
            End Get
            Set(ByVal value As Font)
                m_font = value
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return m_textColor
            End Get
            Set(ByVal value As Color)
                m_textColor = value
                If m_partie = "Header" Then m_owner.TitleForeColor = value
            End Set
        End Property

        ' the day cells use the control's own font
        Public Property DateFont As Font
            Get
                Return m_owner.Font
            End Get
            Set(ByVal value As Font)
                If Not IsNothing(value) Then m_owner.Font = MonthCalendar.PoliceJours(value)
            End Set
        End Property

        Public Property TextFont As Font
            Get
                Return Font
            End Get
            Set(ByVal value As Font)
                Font = value
            End Set
        End Property

        Public Property BackgroundImage As Image
            Get
                Return m_owner.BackgroundImage
            End Get
            Set(ByVal value As Image)
                m_owner.BackgroundImage = value
            End Set
        End Property
    End Class

    Public Class MonthCalendar
        Inherits System.Windows.Forms.MonthCalendar

        Public Event DayClick(ByVal sender As Object, ByVal e As DayClickEventArgs)

        Private m_selectionMode As mcSelectionMode = mcSelectionMode.One

        Public Sub New()
            MyBase.New()
            Dates = New DateItemCollection(Me)
            ActiveMonth = New ActiveMonthProperties(Me)
            Header = New PartProperties(Me, "Header")
            Footer = New PartProperties(Me, "Footer")
            Month = New PartProperties(Me, "Month")
            Weekdays = New PartProperties(Me, "Weekdays")
            Weeknumbers = New PartProperties(Me, "Weeknumbers")
            MaxSelectionCount = 1
            Font = PoliceJours(Font)
        End Sub

        ' Mono's MonthCalendar clips the day numbers and names away below about 10.5 pt
        Friend Shared Function PoliceJours(ByVal police As Font) As Font
            If police.SizeInPoints >= 11 Then Return police
            Return New Font(police.FontFamily, 11, police.Style)
        End Function

        Public ReadOnly Property Dates As DateItemCollection
        Public ReadOnly Property ActiveMonth As ActiveMonthProperties
        Public ReadOnly Property Header As PartProperties
        Public ReadOnly Property Footer As PartProperties
        Public ReadOnly Property Month As PartProperties
        Public ReadOnly Property Weekdays As PartProperties
        Public ReadOnly Property Weeknumbers As PartProperties
        ''' <summary>
        ''' This stub stores the culture and never applies it to the day and month names, unlike
        ''' Pabo's Culture, which sets their language.
        ''' </summary>
        Public Property Culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        Public Property ImageList As ImageList

        Public Property SelectionMode As mcSelectionMode
            Get
                Return m_selectionMode
            End Get
            Set(ByVal value As mcSelectionMode)
                m_selectionMode = value
                MaxSelectionCount = 1
            End Set
        End Property

        Public Sub SelectDate(ByVal d As Date)
            SetDate(Borne(d.Date))
        End Sub

        Friend Sub AfficheMois(ByVal annee As Integer, ByVal mois As Integer)
            If annee < 1 OrElse mois < 1 OrElse mois > 12 Then Exit Sub
            SetDate(Borne(New Date(annee, mois, 1)))
        End Sub

        Private Function Borne(ByVal d As Date) As Date
            If d < MinDate Then Return MinDate.Date
            If d > MaxDate Then Return MaxDate.Date
            Return d
        End Function

        Friend Sub MarqueDates(ByVal items As List(Of DateItem))
            Dim jours As New List(Of Date)
            For Each it As DateItem In items
                Dim d As Date = it.Date.Date
                Dim fin As Date = If(it.Range < it.Date, it.Date, it.Range).Date
                While d <= fin
                    jours.Add(d)
                    d = d.AddDays(1)
                End While
            Next
            BoldedDates = jours.ToArray()
        End Sub

        ' a click on a day of the month grid
        Protected Overrides Sub OnDateSelected(ByVal drevent As DateRangeEventArgs)
            MyBase.OnDateSelected(drevent)
            RaiseEvent DayClick(Me, New DayClickEventArgs(drevent.Start.ToShortDateString()))
        End Sub
    End Class

End Namespace
