<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableSizeDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.Panel09 = New System.Windows.Forms.Panel()
        Me.Panel08 = New System.Windows.Forms.Panel()
        Me.Panel07 = New System.Windows.Forms.Panel()
        Me.Panel06 = New System.Windows.Forms.Panel()
        Me.Panel02 = New System.Windows.Forms.Panel()
        Me.Panel03 = New System.Windows.Forms.Panel()
        Me.Panel04 = New System.Windows.Forms.Panel()
        Me.Panel05 = New System.Windows.Forms.Panel()
        Me.Panel01 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.Panel62 = New System.Windows.Forms.Panel()
        Me.Panel63 = New System.Windows.Forms.Panel()
        Me.Panel64 = New System.Windows.Forms.Panel()
        Me.Panel65 = New System.Windows.Forms.Panel()
        Me.Panel66 = New System.Windows.Forms.Panel()
        Me.Panel67 = New System.Windows.Forms.Panel()
        Me.Panel68 = New System.Windows.Forms.Panel()
        Me.Panel69 = New System.Windows.Forms.Panel()
        Me.Panel70 = New System.Windows.Forms.Panel()
        Me.Panel71 = New System.Windows.Forms.Panel()
        Me.Panel72 = New System.Windows.Forms.Panel()
        Me.Panel73 = New System.Windows.Forms.Panel()
        Me.Panel74 = New System.Windows.Forms.Panel()
        Me.Panel75 = New System.Windows.Forms.Panel()
        Me.Panel76 = New System.Windows.Forms.Panel()
        Me.Panel77 = New System.Windows.Forms.Panel()
        Me.Panel78 = New System.Windows.Forms.Panel()
        Me.Panel79 = New System.Windows.Forms.Panel()
        Me.Panel80 = New System.Windows.Forms.Panel()
        Me.lnkTableSize = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Location = New System.Drawing.Point(4, 30)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(15, 15)
        Me.Panel10.TabIndex = 1
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Location = New System.Drawing.Point(5, 9)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(63, 13)
        Me.lblTable.TabIndex = 2
        Me.lblTable.Text = "Insert Table"
        '
        'Panel09
        '
        Me.Panel09.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel09.Location = New System.Drawing.Point(21, 30)
        Me.Panel09.Name = "Panel09"
        Me.Panel09.Size = New System.Drawing.Size(15, 15)
        Me.Panel09.TabIndex = 3
        '
        'Panel08
        '
        Me.Panel08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel08.Location = New System.Drawing.Point(39, 30)
        Me.Panel08.Name = "Panel08"
        Me.Panel08.Size = New System.Drawing.Size(15, 15)
        Me.Panel08.TabIndex = 4
        '
        'Panel07
        '
        Me.Panel07.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel07.Location = New System.Drawing.Point(57, 30)
        Me.Panel07.Name = "Panel07"
        Me.Panel07.Size = New System.Drawing.Size(15, 15)
        Me.Panel07.TabIndex = 5
        '
        'Panel06
        '
        Me.Panel06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel06.Location = New System.Drawing.Point(75, 30)
        Me.Panel06.Name = "Panel06"
        Me.Panel06.Size = New System.Drawing.Size(15, 15)
        Me.Panel06.TabIndex = 6
        '
        'Panel02
        '
        Me.Panel02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel02.Location = New System.Drawing.Point(147, 30)
        Me.Panel02.Name = "Panel02"
        Me.Panel02.Size = New System.Drawing.Size(15, 15)
        Me.Panel02.TabIndex = 10
        '
        'Panel03
        '
        Me.Panel03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel03.Location = New System.Drawing.Point(129, 30)
        Me.Panel03.Name = "Panel03"
        Me.Panel03.Size = New System.Drawing.Size(15, 15)
        Me.Panel03.TabIndex = 9
        '
        'Panel04
        '
        Me.Panel04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel04.Location = New System.Drawing.Point(111, 30)
        Me.Panel04.Name = "Panel04"
        Me.Panel04.Size = New System.Drawing.Size(15, 15)
        Me.Panel04.TabIndex = 8
        '
        'Panel05
        '
        Me.Panel05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel05.Location = New System.Drawing.Point(93, 30)
        Me.Panel05.Name = "Panel05"
        Me.Panel05.Size = New System.Drawing.Size(15, 15)
        Me.Panel05.TabIndex = 7
        '
        'Panel01
        '
        Me.Panel01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel01.Location = New System.Drawing.Point(165, 30)
        Me.Panel01.Name = "Panel01"
        Me.Panel01.Size = New System.Drawing.Size(15, 15)
        Me.Panel01.TabIndex = 11
        '
        'Panel11
        '
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Location = New System.Drawing.Point(165, 48)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(15, 15)
        Me.Panel11.TabIndex = 21
        '
        'Panel12
        '
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Location = New System.Drawing.Point(147, 48)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(15, 15)
        Me.Panel12.TabIndex = 20
        '
        'Panel13
        '
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Location = New System.Drawing.Point(129, 48)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(15, 15)
        Me.Panel13.TabIndex = 19
        '
        'Panel14
        '
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Location = New System.Drawing.Point(111, 48)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(15, 15)
        Me.Panel14.TabIndex = 18
        '
        'Panel15
        '
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Location = New System.Drawing.Point(93, 48)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(15, 15)
        Me.Panel15.TabIndex = 17
        '
        'Panel16
        '
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Location = New System.Drawing.Point(75, 48)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(15, 15)
        Me.Panel16.TabIndex = 16
        '
        'Panel17
        '
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Location = New System.Drawing.Point(57, 48)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(15, 15)
        Me.Panel17.TabIndex = 15
        '
        'Panel18
        '
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel18.Location = New System.Drawing.Point(39, 48)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(15, 15)
        Me.Panel18.TabIndex = 14
        '
        'Panel19
        '
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Location = New System.Drawing.Point(21, 48)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(15, 15)
        Me.Panel19.TabIndex = 13
        '
        'Panel20
        '
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel20.Location = New System.Drawing.Point(4, 48)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(15, 15)
        Me.Panel20.TabIndex = 12
        '
        'Panel21
        '
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel21.Location = New System.Drawing.Point(165, 66)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(15, 15)
        Me.Panel21.TabIndex = 31
        '
        'Panel22
        '
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Location = New System.Drawing.Point(147, 66)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(15, 15)
        Me.Panel22.TabIndex = 30
        '
        'Panel23
        '
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel23.Location = New System.Drawing.Point(129, 66)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(15, 15)
        Me.Panel23.TabIndex = 29
        '
        'Panel24
        '
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel24.Location = New System.Drawing.Point(111, 66)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(15, 15)
        Me.Panel24.TabIndex = 28
        '
        'Panel25
        '
        Me.Panel25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel25.Location = New System.Drawing.Point(93, 66)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(15, 15)
        Me.Panel25.TabIndex = 27
        '
        'Panel26
        '
        Me.Panel26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel26.Location = New System.Drawing.Point(75, 66)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(15, 15)
        Me.Panel26.TabIndex = 26
        '
        'Panel27
        '
        Me.Panel27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel27.Location = New System.Drawing.Point(57, 66)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(15, 15)
        Me.Panel27.TabIndex = 25
        '
        'Panel28
        '
        Me.Panel28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel28.Location = New System.Drawing.Point(39, 66)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(15, 15)
        Me.Panel28.TabIndex = 24
        '
        'Panel29
        '
        Me.Panel29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel29.Location = New System.Drawing.Point(21, 66)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(15, 15)
        Me.Panel29.TabIndex = 23
        '
        'Panel30
        '
        Me.Panel30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel30.Location = New System.Drawing.Point(4, 66)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(15, 15)
        Me.Panel30.TabIndex = 22
        '
        'Panel31
        '
        Me.Panel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel31.Location = New System.Drawing.Point(165, 84)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(15, 15)
        Me.Panel31.TabIndex = 41
        '
        'Panel32
        '
        Me.Panel32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel32.Location = New System.Drawing.Point(147, 84)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(15, 15)
        Me.Panel32.TabIndex = 40
        '
        'Panel33
        '
        Me.Panel33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel33.Location = New System.Drawing.Point(129, 84)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(15, 15)
        Me.Panel33.TabIndex = 39
        '
        'Panel34
        '
        Me.Panel34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel34.Location = New System.Drawing.Point(111, 84)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(15, 15)
        Me.Panel34.TabIndex = 38
        '
        'Panel35
        '
        Me.Panel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel35.Location = New System.Drawing.Point(93, 84)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(15, 15)
        Me.Panel35.TabIndex = 37
        '
        'Panel36
        '
        Me.Panel36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel36.Location = New System.Drawing.Point(75, 84)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(15, 15)
        Me.Panel36.TabIndex = 36
        '
        'Panel37
        '
        Me.Panel37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel37.Location = New System.Drawing.Point(57, 84)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(15, 15)
        Me.Panel37.TabIndex = 35
        '
        'Panel38
        '
        Me.Panel38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel38.Location = New System.Drawing.Point(39, 84)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(15, 15)
        Me.Panel38.TabIndex = 34
        '
        'Panel39
        '
        Me.Panel39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel39.Location = New System.Drawing.Point(21, 84)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(15, 15)
        Me.Panel39.TabIndex = 33
        '
        'Panel40
        '
        Me.Panel40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel40.Location = New System.Drawing.Point(4, 84)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(15, 15)
        Me.Panel40.TabIndex = 32
        '
        'Panel41
        '
        Me.Panel41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel41.Location = New System.Drawing.Point(165, 102)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(15, 15)
        Me.Panel41.TabIndex = 51
        '
        'Panel42
        '
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel42.Location = New System.Drawing.Point(147, 102)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(15, 15)
        Me.Panel42.TabIndex = 50
        '
        'Panel43
        '
        Me.Panel43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel43.Location = New System.Drawing.Point(129, 102)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(15, 15)
        Me.Panel43.TabIndex = 49
        '
        'Panel44
        '
        Me.Panel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel44.Location = New System.Drawing.Point(111, 102)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(15, 15)
        Me.Panel44.TabIndex = 48
        '
        'Panel45
        '
        Me.Panel45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel45.Location = New System.Drawing.Point(93, 102)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(15, 15)
        Me.Panel45.TabIndex = 47
        '
        'Panel46
        '
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel46.Location = New System.Drawing.Point(75, 102)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(15, 15)
        Me.Panel46.TabIndex = 46
        '
        'Panel47
        '
        Me.Panel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel47.Location = New System.Drawing.Point(57, 102)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(15, 15)
        Me.Panel47.TabIndex = 45
        '
        'Panel48
        '
        Me.Panel48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel48.Location = New System.Drawing.Point(39, 102)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(15, 15)
        Me.Panel48.TabIndex = 44
        '
        'Panel49
        '
        Me.Panel49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel49.Location = New System.Drawing.Point(21, 102)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(15, 15)
        Me.Panel49.TabIndex = 43
        '
        'Panel50
        '
        Me.Panel50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel50.Location = New System.Drawing.Point(4, 102)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(15, 15)
        Me.Panel50.TabIndex = 42
        '
        'Panel51
        '
        Me.Panel51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel51.Location = New System.Drawing.Point(165, 120)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(15, 15)
        Me.Panel51.TabIndex = 61
        '
        'Panel52
        '
        Me.Panel52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel52.Location = New System.Drawing.Point(147, 120)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(15, 15)
        Me.Panel52.TabIndex = 60
        '
        'Panel53
        '
        Me.Panel53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel53.Location = New System.Drawing.Point(129, 120)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(15, 15)
        Me.Panel53.TabIndex = 59
        '
        'Panel54
        '
        Me.Panel54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel54.Location = New System.Drawing.Point(111, 120)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(15, 15)
        Me.Panel54.TabIndex = 58
        '
        'Panel55
        '
        Me.Panel55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel55.Location = New System.Drawing.Point(93, 120)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(15, 15)
        Me.Panel55.TabIndex = 57
        '
        'Panel56
        '
        Me.Panel56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel56.Location = New System.Drawing.Point(75, 120)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(15, 15)
        Me.Panel56.TabIndex = 56
        '
        'Panel57
        '
        Me.Panel57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel57.Location = New System.Drawing.Point(57, 120)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(15, 15)
        Me.Panel57.TabIndex = 55
        '
        'Panel58
        '
        Me.Panel58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel58.Location = New System.Drawing.Point(39, 120)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(15, 15)
        Me.Panel58.TabIndex = 54
        '
        'Panel59
        '
        Me.Panel59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel59.Location = New System.Drawing.Point(21, 120)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(15, 15)
        Me.Panel59.TabIndex = 53
        '
        'Panel60
        '
        Me.Panel60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel60.Location = New System.Drawing.Point(4, 120)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(15, 15)
        Me.Panel60.TabIndex = 52
        '
        'Panel61
        '
        Me.Panel61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel61.Location = New System.Drawing.Point(165, 138)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(15, 15)
        Me.Panel61.TabIndex = 71
        '
        'Panel62
        '
        Me.Panel62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel62.Location = New System.Drawing.Point(147, 138)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(15, 15)
        Me.Panel62.TabIndex = 70
        '
        'Panel63
        '
        Me.Panel63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel63.Location = New System.Drawing.Point(129, 138)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(15, 15)
        Me.Panel63.TabIndex = 69
        '
        'Panel64
        '
        Me.Panel64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel64.Location = New System.Drawing.Point(111, 138)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(15, 15)
        Me.Panel64.TabIndex = 68
        '
        'Panel65
        '
        Me.Panel65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel65.Location = New System.Drawing.Point(93, 138)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(15, 15)
        Me.Panel65.TabIndex = 67
        '
        'Panel66
        '
        Me.Panel66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel66.Location = New System.Drawing.Point(75, 138)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(15, 15)
        Me.Panel66.TabIndex = 66
        '
        'Panel67
        '
        Me.Panel67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel67.Location = New System.Drawing.Point(57, 138)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(15, 15)
        Me.Panel67.TabIndex = 65
        '
        'Panel68
        '
        Me.Panel68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel68.Location = New System.Drawing.Point(39, 138)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(15, 15)
        Me.Panel68.TabIndex = 64
        '
        'Panel69
        '
        Me.Panel69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel69.Location = New System.Drawing.Point(21, 138)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(15, 15)
        Me.Panel69.TabIndex = 63
        '
        'Panel70
        '
        Me.Panel70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel70.Location = New System.Drawing.Point(4, 138)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(15, 15)
        Me.Panel70.TabIndex = 62
        '
        'Panel71
        '
        Me.Panel71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel71.Location = New System.Drawing.Point(165, 156)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(15, 15)
        Me.Panel71.TabIndex = 81
        '
        'Panel72
        '
        Me.Panel72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel72.Location = New System.Drawing.Point(147, 156)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(15, 15)
        Me.Panel72.TabIndex = 80
        '
        'Panel73
        '
        Me.Panel73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel73.Location = New System.Drawing.Point(129, 156)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(15, 15)
        Me.Panel73.TabIndex = 79
        '
        'Panel74
        '
        Me.Panel74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel74.Location = New System.Drawing.Point(111, 156)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(15, 15)
        Me.Panel74.TabIndex = 78
        '
        'Panel75
        '
        Me.Panel75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel75.Location = New System.Drawing.Point(93, 156)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(15, 15)
        Me.Panel75.TabIndex = 77
        '
        'Panel76
        '
        Me.Panel76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel76.Location = New System.Drawing.Point(75, 156)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(15, 15)
        Me.Panel76.TabIndex = 76
        '
        'Panel77
        '
        Me.Panel77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel77.Location = New System.Drawing.Point(57, 156)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Size = New System.Drawing.Size(15, 15)
        Me.Panel77.TabIndex = 75
        '
        'Panel78
        '
        Me.Panel78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel78.Location = New System.Drawing.Point(39, 156)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Size = New System.Drawing.Size(15, 15)
        Me.Panel78.TabIndex = 74
        '
        'Panel79
        '
        Me.Panel79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel79.Location = New System.Drawing.Point(21, 156)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Size = New System.Drawing.Size(15, 15)
        Me.Panel79.TabIndex = 73
        '
        'Panel80
        '
        Me.Panel80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel80.Location = New System.Drawing.Point(4, 156)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(15, 15)
        Me.Panel80.TabIndex = 72
        '
        'lnkTableSize
        '
        Me.lnkTableSize.AutoSize = True
        Me.lnkTableSize.Location = New System.Drawing.Point(1, 182)
        Me.lnkTableSize.Name = "lnkTableSize"
        Me.lnkTableSize.Size = New System.Drawing.Size(66, 13)
        Me.lnkTableSize.TabIndex = 82
        Me.lnkTableSize.TabStop = True
        Me.lnkTableSize.Text = "More sizes..."
        '
        'frmTableSizeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(185, 204)
        Me.Controls.Add(Me.lnkTableSize)
        Me.Controls.Add(Me.Panel71)
        Me.Controls.Add(Me.Panel72)
        Me.Controls.Add(Me.Panel73)
        Me.Controls.Add(Me.Panel74)
        Me.Controls.Add(Me.Panel75)
        Me.Controls.Add(Me.Panel76)
        Me.Controls.Add(Me.Panel77)
        Me.Controls.Add(Me.Panel78)
        Me.Controls.Add(Me.Panel79)
        Me.Controls.Add(Me.Panel80)
        Me.Controls.Add(Me.Panel61)
        Me.Controls.Add(Me.Panel62)
        Me.Controls.Add(Me.Panel63)
        Me.Controls.Add(Me.Panel64)
        Me.Controls.Add(Me.Panel65)
        Me.Controls.Add(Me.Panel66)
        Me.Controls.Add(Me.Panel67)
        Me.Controls.Add(Me.Panel68)
        Me.Controls.Add(Me.Panel69)
        Me.Controls.Add(Me.Panel70)
        Me.Controls.Add(Me.Panel51)
        Me.Controls.Add(Me.Panel52)
        Me.Controls.Add(Me.Panel53)
        Me.Controls.Add(Me.Panel54)
        Me.Controls.Add(Me.Panel55)
        Me.Controls.Add(Me.Panel56)
        Me.Controls.Add(Me.Panel57)
        Me.Controls.Add(Me.Panel58)
        Me.Controls.Add(Me.Panel59)
        Me.Controls.Add(Me.Panel60)
        Me.Controls.Add(Me.Panel41)
        Me.Controls.Add(Me.Panel42)
        Me.Controls.Add(Me.Panel43)
        Me.Controls.Add(Me.Panel44)
        Me.Controls.Add(Me.Panel45)
        Me.Controls.Add(Me.Panel46)
        Me.Controls.Add(Me.Panel47)
        Me.Controls.Add(Me.Panel48)
        Me.Controls.Add(Me.Panel49)
        Me.Controls.Add(Me.Panel50)
        Me.Controls.Add(Me.Panel31)
        Me.Controls.Add(Me.Panel32)
        Me.Controls.Add(Me.Panel33)
        Me.Controls.Add(Me.Panel34)
        Me.Controls.Add(Me.Panel35)
        Me.Controls.Add(Me.Panel36)
        Me.Controls.Add(Me.Panel37)
        Me.Controls.Add(Me.Panel38)
        Me.Controls.Add(Me.Panel39)
        Me.Controls.Add(Me.Panel40)
        Me.Controls.Add(Me.Panel21)
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.Panel23)
        Me.Controls.Add(Me.Panel24)
        Me.Controls.Add(Me.Panel25)
        Me.Controls.Add(Me.Panel26)
        Me.Controls.Add(Me.Panel27)
        Me.Controls.Add(Me.Panel28)
        Me.Controls.Add(Me.Panel29)
        Me.Controls.Add(Me.Panel30)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.Panel18)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.Panel20)
        Me.Controls.Add(Me.Panel01)
        Me.Controls.Add(Me.Panel02)
        Me.Controls.Add(Me.Panel03)
        Me.Controls.Add(Me.Panel04)
        Me.Controls.Add(Me.Panel05)
        Me.Controls.Add(Me.Panel06)
        Me.Controls.Add(Me.Panel07)
        Me.Controls.Add(Me.Panel08)
        Me.Controls.Add(Me.Panel09)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.Panel10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmTableSizeDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Form3"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents Panel09 As System.Windows.Forms.Panel
    Friend WithEvents Panel08 As System.Windows.Forms.Panel
    Friend WithEvents Panel07 As System.Windows.Forms.Panel
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend WithEvents Panel05 As System.Windows.Forms.Panel
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents Panel56 As System.Windows.Forms.Panel
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents Panel58 As System.Windows.Forms.Panel
    Friend WithEvents Panel59 As System.Windows.Forms.Panel
    Friend WithEvents Panel60 As System.Windows.Forms.Panel
    Friend WithEvents Panel61 As System.Windows.Forms.Panel
    Friend WithEvents Panel62 As System.Windows.Forms.Panel
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents Panel64 As System.Windows.Forms.Panel
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents Panel66 As System.Windows.Forms.Panel
    Friend WithEvents Panel67 As System.Windows.Forms.Panel
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents Panel69 As System.Windows.Forms.Panel
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents Panel71 As System.Windows.Forms.Panel
    Friend WithEvents Panel72 As System.Windows.Forms.Panel
    Friend WithEvents Panel73 As System.Windows.Forms.Panel
    Friend WithEvents Panel74 As System.Windows.Forms.Panel
    Friend WithEvents Panel75 As System.Windows.Forms.Panel
    Friend WithEvents Panel76 As System.Windows.Forms.Panel
    Friend WithEvents Panel77 As System.Windows.Forms.Panel
    Friend WithEvents Panel78 As System.Windows.Forms.Panel
    Friend WithEvents Panel79 As System.Windows.Forms.Panel
    Friend WithEvents Panel80 As System.Windows.Forms.Panel
    Friend WithEvents lnkTableSize As System.Windows.Forms.LinkLabel
End Class
