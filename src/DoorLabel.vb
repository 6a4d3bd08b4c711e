''' <summary>
''' Builds the ZPL text for an RFID door label by filling one of the templates with tag, run, order,
''' item and dimension values, picking the template from the configured printer model. Each value is
''' cleaned of ZPL command characters first. The {0} value goes into the RFID write field, and the
''' others are printed as centred text blocks.
''' </summary>
Public Class DoorLabel

#Region "Variables"
    ' 4/12/12 added Run Label to single LT template,
    ' This label generates the tag so the action uses the tag generated during the run
    Public Const TEMPLATE As String = "^XA^RS8,,,1^RFW,H,1,17,1^FD{0}^FS^FT0,32^FB200,1,,C^A0N,32,32^FD{1}^FS^FT200,32^FB192,1,,C^A0N,32,32^FD{2}^FS^FT392,32^FB392,1,,C^A0N,32,32^FD{3}^FS^HL^XZ"
    ''' <summary>
    ''' Same layout as TEMPLATE, but each ^FT x origin is shifted right by 29 dots (0→29, 200→229,
    ''' 392→421), and ^LT100 is added.
    ''' </summary>
    Public Const TEMPLATE_ZT411 As String = "^XA^RS8,B21,,1^RFW,H,1,17,1^FD{0}^FS^LT100^FT29,32^FB200,1,,C^A0N,32,32^FD{1}^FS^FT229,32^FB192,1,,C^A0N,32,32^FD{2}^FS^FT421,32^FB392,1,,C^A0N,32,32^FD{3}^FS^HL^XZ"

    Public Const TEMPLATE_wAWCNUMBER As String = "^XA
         ^RS8,,,1
         ^RFW,H,1,17,1^FD{0}^FS
         ^FT0,32^FB180,1,,C^A0N,28,28^FD{1}^FS
         ^FT180,32^FB130,1,,C^A0N,28,28^FD{2}^FS
         ^FT310,32^FB200,1,,C^A0N,28,28^FD{3}^FS
         ^FT450,32^FB350,1,,C^A0N,28,28^FD{4}^FS
         ^HL
      ^XZ"

    ''' <summary>
    ''' Each ^FT x is the TEMPLATE_wAWCNUMBER value plus 29 (180→209, 310→339, 450→479).
    ''' </summary>
    Public Const TEMPLATE_wAWCNUMBER_ZT411 As String = "^XA
       ^RS8,B21,,1
       ^RFW,H,1,17,1^FD{0}^FS
       ^LT100
       ^FT29,32^FB180,1,,C^A0N,28,28^FD{1}^FS
       ^FT209,32^FB130,1,,C^A0N,28,28^FD{2}^FS
       ^FT339,32^FB200,1,,C^A0N,28,28^FD{3}^FS
       ^FT479,32^FB350,1,,C^A0N,28,28^FD{4}^FS
       ^HL
       ^XZ"
#End Region

#Region "Methods"

    Public Shared Function BuildLabelFormat(TagId As String, RunNumber As String, OrderNumber As String, ItemNumber As String, Dimensions As String) As String
        Try
            ' Only "ZT410" and "ZT411" produce a label; any other model falls through to Nothing.
            If App.Configuration.PrinterModel = "ZT410" Then

                ' Replacing ^ and ~ with '.' stops a value from starting a ZPL command, so "A^B"
                ' prints as "A.B".
                Return String.Format(TEMPLATE_wAWCNUMBER, TagId.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), RunNumber.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), OrderNumber.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), ItemNumber.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), Dimensions.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)))
            ElseIf App.Configuration.PrinterModel = "ZT411" Then

                Return String.Format(TEMPLATE_wAWCNUMBER_ZT411, TagId.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), RunNumber.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), OrderNumber.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), ItemNumber.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)), Dimensions.Replace(Chr(94), Chr(46)).Replace(Chr(126), Chr(46)))
            End If
        Catch ex As Exception

        End Try
        ' Also reached when an exception is caught, such as a Nothing argument failing in Replace.
        Return Nothing
    End Function


#End Region


End Class
