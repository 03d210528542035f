' A single-window image editor: the user opens a file, then zooms, rotates, flips, crops, filters,
' stamps a date, and saves or prints the result. Two images carry the state. m_image is the
' unscaled working copy, and PIC1.Image is the bitmap that DrawImage renders from it at m_scale.
' Zoom, quarter turns, flips, reload and crop change m_image and redraw through DrawImage, while
' brighten, darken, sepia, mono, sharpen and blur change only PIC1.Image. Arbitrary rotation and
' the date stamp edit PIC1.Image and then copy it back into m_image with the scale reset to 1.
' Saving writes PIC1.Image and printing draws m_image; most handlers return at once until a file
' has been opened and drawn.
Imports System.Drawing.Imaging

Public Class Form1

#Region "フィールド宣言"
#Region "private"
    ''' <summary>
    ''' Path of the opened file, empty until a file is chosen. InitializeImage and ToolStripButton10
    ''' reopen it, and SaveImage offers it as the default name and takes its extension to preselect
    ''' a format.
    ''' </summary>
    Private m_path As String = "" '開いた(上書き保存もされるファイル名)
    ''' <summary>
    ''' Unscaled working image owned by the form; each replacement disposes the previous one first.
    ''' DrawImage renders PIC1.Image from it, and PrintPage prints a copy of it.
    ''' </summary>
    Private m_image As Image '編集中の画像
    ''' <summary>
    ''' Zoom factor used by DrawImage, reset to 1 on load, crop, arbitrary rotation and date stamp.
    ''' Steps multiply, so zooming in and then out gives 1.2 × 0.8 = 0.96, not 1.
    ''' </summary>
    Private m_scale As Single '画像の倍率
    ''' <summary>
    ''' Zoom step: zooming in multiplies m_scale by 1 + 0.2 = 1.2, and zooming out multiplies it by
    ''' 0.8.
    ''' </summary>
    Private m_ratio As Single = 0.2F '倍率変化率(20%)

    '#### 拡大/縮小後の画像サイズ下限/上限
    Private Const nMinSize As Integer = 32
    ''' <summary>
    ''' ChangeScale checks both scaled width and scaled height against these bounds in pixels, and
    ''' drops any step that would put either one outside [32, 16384].
    ''' </summary>
    Private Const nMaxSize As Integer = 16384

    ''' <summary>
    ''' Set by ToolStripButton8 and cleared by none of the shown code, so once it is on every press
    ''' on PIC1 starts a new selection.
    ''' </summary>
    Private m_trim As Boolean = False 'トリミング中かどうか
    ''' <summary>
    ''' Outline drawn over PIC1 while dragging. It exists only between MouseDown and MouseUp, and
    ''' MouseMove ignores the mouse while it is Nothing.
    ''' </summary>
    Private m_label As Label 'トリミング範囲用ラベル
    ''' <summary>
    ''' Point where the drag began, in PIC1 coordinates. It stays the fixed corner of the selection
    ''' and is not clamped.
    ''' </summary>
    Private m_coord As Point '左上の座標
    ''' <summary>
    ''' Selection computed by MouseMove, normalised so that X,Y is the top-left corner and Width and
    ''' Height are never negative.
    ''' </summary>
    Private m_trimRect As Rectangle 'トリミングする範囲の座標と大きさ
    ''' <summary>
    ''' Scroll target for PN1 as positive offsets, which is what the AutoScrollPosition setter
    ''' takes; the getter reports the same offsets as negative numbers.
    ''' </summary>
    Private m_scrollPos As Point 'AutoScrollPosition(スクロールの位置)

#End Region

#Region "protected"

#Region "public"

#End Region

#End Region

#End Region

#Region "パブリックメソッド"
    'Form1をインスタンス化し、トリミングに必要な値を格納します
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "プライベートメソッド"

#Region "ImageView"

    '#################################################################################
    '　メソッド名	    ：DrawImage
    '　機能		        ：PICBOX1に画像を描画
    '　パラメータ	    ：なし
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub DrawImage()
        ' Until a file has been loaded there is nothing to render.
        If IsNothing(m_image) Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The target size is the unscaled size times m_scale, e.g. 640x480 at 1.2 gives 768x576.
        ' CInt below rounds to the nearest integer, with .5 going to the even neighbour.
        Dim scaledRect As New RectangleF(0, 0, m_image.Width * m_scale, m_image.Height * m_scale)
        Dim image As New Bitmap(CInt(scaledRect.Width), CInt(scaledRect.Height))
        Dim g As Graphics = Graphics.FromImage(image)
        'Bicubic 法で補間を設定
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        ' Drawing into a RectangleF stretches the whole of m_image to the scaled size, with the
        ' bicubic mode set above.
        g.DrawImage(m_image, scaledRect)
        g.Dispose()
    
        ' The previous display bitmap is disposed only after the new one is fully drawn, so an
        ' exception above leaves PIC1 showing the old picture.
        With PIC1
            If Not IsNothing(.Image) Then
                .Image.Dispose()
            End If
            .Image = image
        End With
        Cursor.Current = Cursors.Default
    End Sub

    '#################################################################################
    '　メソッド名	    ：ChangeScale
    '　機能		        ：画像の倍率を変更
    '　パラメータ	    ：ratio - 現在の倍率に乗算する値
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub ChangeScale(ByVal ratio As Single)
        ' Proposed scale. Example: a 40x40 image at scale 1 can shrink once to 32x32 (0.8), but a
        ' second step to 0.64 gives 25.6 and is refused. The checks use the unrounded products.
        Dim scale As Single = m_scale * ratio
        '画像の大きさが制限を超える→何もしない。
        If m_image.Width * scale < nMinSize OrElse
            m_image.Height * scale < nMinSize OrElse
            m_image.Width * scale > nMaxSize OrElse
            m_image.Height * scale > nMaxSize Then
            Exit Sub
        End If

        ' m_scale changes only when the step is accepted, so a refused step leaves both the zoom
        ' and the display untouched.
        m_scale = scale
        DrawImage()
    End Sub

    '#################################################################################
    '　メソッド名	    ：InitializeImage
    '　機能		        ：画像読込と表示の初期化
    '　パラメータ	    ：なし
    '　戻り値		    ：なし
    '#################################################################################
    Public Sub InitializeImage()
        ' Reloading drops every edit: the scale goes back to 1 and m_image is reread from m_path.
        ' m_image is a copy, so the file is not kept open and can be saved over.
        m_scale = 1

        ' Throws if the path is missing or not an image, and the exception goes up to the calling
        ' handler. Callers reach this point only after a dialog OK or while an image is shown.
        Dim source As New Bitmap(m_path)
        ' The previous working image is released before the new copy replaces it.
        If Not IsNothing(m_image) Then m_image.Dispose()
        m_image = New Bitmap(source)
        source.Dispose()
        DrawImage()
    End Sub
#End Region

    '#################################################################################
    '　メソッド名	    ：ChangeState
    '　機能		        ：画像の状態を変更(回転/反転)
    '　パラメータ	    ：state - 設定する画像の状態
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub ChangeState(ByVal state As System.Drawing.RotateFlipType)
        ' Before any file is loaded there is no working image to turn.
        If IsNothing(m_image) Then Exit Sub

        ' Under Mono (libgdiplus) RotateFlip on the drawn image can crash or leave it as it was;
        ' on a clone it works, as in Rotate.
        Dim drawn As Image = m_image
        m_image = CType(drawn.Clone(), Image)
        drawn.Dispose()
        ' For 90° and 270° turns RotateFlip swaps the width and height of m_image. DrawImage then
        ' rebuilds the display at the current m_scale, so the zoom level survives the turn.
        m_image.RotateFlip(state)
        DrawImage()
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbLarger_Click
    '　機能		        ：拡大機能
    '　パラメータ	    ：sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbLarger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLarger.Click
        ' PIC1.Image is first set by DrawImage after a file is opened, so zooming does nothing
        ' before that.
        If IsNothing(PIC1.Image) Then Exit Sub

        ChangeScale(1 + m_ratio)
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbSmaller_Click
    '　機能		        ：縮小機能
    '　パラメータ	    ：sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbSmaller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSmaller.Click
        If IsNothing(PIC1.Image) Then Exit Sub

        ' 0.8 is not the inverse of 1.2, so one step in and one step out leaves m_scale at 0.96.
        ChangeScale(1 - m_ratio)
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbRotateL_Click
    '　機能		        ：左に90°回転機能
    '　パラメータ	    ：　sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbRotateL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRotateL.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Rotate270FlipNone turns 270° clockwise, which is the same as 90° to the left.
        ChangeState(RotateFlipType.Rotate270FlipNone)
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbRotateR_Click
    '　機能		        ：右に90°回転機能
    '　パラメータ	    ：　sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbRotateR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRotateR.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Rotate90FlipNone turns a quarter turn clockwise.
        ChangeState(RotateFlipType.Rotate90FlipNone)
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbFlipX_Click
    '　機能		        ：左右反転
    '　パラメータ	    ：　sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbFlipX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFlipX.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Mirrors left to right; the size is unchanged.
        ChangeState(RotateFlipType.RotateNoneFlipX)
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbFlipY_Click
    '　機能		        ：上下反転
    '　パラメータ	    ：　sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbFlipY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFlipY.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' A half turn followed by a horizontal mirror equals a vertical mirror, so top and bottom
        ' swap.
        ChangeState(RotateFlipType.Rotate180FlipX)
    End Sub

    '#################################################################################
    '　メソッド名	    ：tbReload_Click
    '　機能		        ：再読込/再表示
    '　パラメータ	    ：　sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub tbReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbReload.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Every edit made since the file was opened is dropped, including display-only filters,
        ' crops and stamps.
        InitializeImage()
    End Sub

    '#################################################################################
    '　メソッド名	    ：SO1_Click
    '　機能		        ：上書き保存
    '　パラメータ	    ：　sender - イベント発生コンポーネント
    '　　　　　　　　　：e - イベント引数
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub SO1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SO1.Click
        ' No guard here, because SaveImage returns by itself when nothing is shown.
        SaveImage()
    End Sub

#Region "名前をつけて保存"
    '#################################################################################
    '　メソッド名	    ：SaveImage
    '　機能		        ：すべてのデータを保存する
    '　パラメータ	    ：　なし
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub SaveImage()
        If IsNothing(PIC1.Image) Then Exit Sub

        ' dlg and parameters are declared outside the Try so the cleanup after End Try can reach
        ' them. parameters stays Nothing unless the JPEG encoder path runs.
        Dim dlg As New SaveFileDialog
        Dim parameters As EncoderParameters
        Try
            ' LCase lets ".JPG" match ".jpg". With an empty m_path, GetExtension returns "" and
            ' the BMP entry is preselected.
            Dim ext As String = LCase(IO.Path.GetExtension(m_path))
            With dlg
                .DefaultExt = ext
                ' The prompt is off because the extension may be changed below after the dialog
                ' closes. The existence check is therefore done later, on the final name.
                .OverwritePrompt = False
                ' The starting name is the opened file, so accepting the dialog unchanged saves
                ' over that file.
                .FileName = m_path
                ' Six entries, and FilterIndex counts from 1: 1 BMP, 2 to 4 JPEG at three
                ' qualities, 5 PNG, 6 GIF.
                .Filter = "BMP(*.bmp)|*.bmp|" &
                          "JPG/高画質(*.jpg)|*.jpg|" &
                          "JPG/標準画質(*.jpg)|*.jpg|" &
                          "JPG/低画質(*.jpg)|*.jpg|" &
                          "PNG(*.png)|*.png|" &
                          "GIF(*.gif)|*.gif"
            End With

            ' .jpg and .jpeg both preselect entry 3, the standard quality. Any extension not
            ' listed, such as .bmp or .tif, falls to entry 1.
            If ext = ".jpg" Then
                dlg.FilterIndex = 3
            ElseIf ext = ".jpeg" Then
                dlg.FilterIndex = 3
            ElseIf ext = ".png" Then
                dlg.FilterIndex = 5
            ElseIf ext = ".gif" Then
                dlg.FilterIndex = 6
            Else
                dlg.FilterIndex = 1
            End If

            ' On Cancel, Exit Try jumps straight to the cleanup after End Try and nothing is
            ' written.
            If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            Dim jpg As Boolean = False
            Dim imgFormat As ImageFormat
            Dim strExt As String
            Dim nQuality As Integer
            Dim fileName As String = dlg.FileName
            strExt = ""

            ' The chosen filter decides the format whatever extension was typed. The extension is
            ' then made to match below.
            If dlg.FilterIndex = 1 Then
                imgFormat = System.Drawing.Imaging.ImageFormat.Bmp
                strExt = ".bmp"
            ElseIf dlg.FilterIndex = 5 Then
                imgFormat = System.Drawing.Imaging.ImageFormat.Png
                strExt = ".png"
            ElseIf dlg.FilterIndex = 6 Then
                imgFormat = System.Drawing.Imaging.ImageFormat.Gif
                strExt = ".gif"
            Else
                ' Indices 2, 3 and 4 all reach this branch and differ only in quality.
                jpg = True
                imgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                strExt = ".jpg"
                ' Quality 100 for high, 75 for standard and 60 for low.
                If dlg.FilterIndex = 2 Then
                    nQuality = 100
                ElseIf dlg.FilterIndex = 3 Then
                    nQuality = 75
                ElseIf dlg.FilterIndex = 4 Then
                    nQuality = 60
                End If
            End If

            ' EndsWith is case-sensitive, so "a.JPG" saved as JPEG becomes "a.jpg", and "a.png"
            ' saved with the BMP entry becomes "a.bmp".
            If strExt <> "" AndAlso Not fileName.EndsWith(strExt) Then
                fileName = System.IO.Path.ChangeExtension(fileName, strExt)
            End If

            ' Answering No to the overwrite question leaves through Exit Try and saves nothing;
            ' Yes goes on to write the file.
            If IO.File.Exists(fileName) AndAlso
              MessageBox.Show(
                  "ファイル [" & fileName & "] と同じ名前のファイルがあります。" & vbCrLf &
                  "上書きして保存しますか？",
                  "上書き保存",
                  MessageBoxButtons.YesNo,
                  MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then _
              Exit Try

            If jpg Then
                'JPEG の符号器を取得
                Dim encoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()

                Dim fmt As ImageCodecInfo
                For Each fmt In encoders
                    ' The first encoder that reports the JPEG MIME type is used.
                    If fmt.MimeType = "image/jpeg" Then
                        '符号器のパラメータの設定
                        parameters = New EncoderParameters(1)
                        ' One parameter carries the quality chosen from the filter index.
                        parameters.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, nQuality)
                        ' Exit Try skips the plain Save below, so the file is written only once.
                        PIC1.Image.Save(fileName, fmt, parameters)
                        Exit Try
                    End If
                Next
            End If

            ' Runs for BMP, PNG and GIF, and for JPEG only if no matching encoder was found, in
            ' which case the default quality applies. It writes PIC1.Image, i.e. the displayed
            ' pixels at the current zoom, e.g. 1000x800 at 1.2 saves as 1200x960.
            PIC1.Image.Save(fileName, imgFormat)

        Catch ex As Exception
            ' Any error, such as an I/O or encoder failure, is shown and the method goes on to the
            ' cleanup.
            MessageBox.Show(
                ex.Message,
                "エラー",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error)
        End Try

        ' Reached on every path, whether a save happened, was cancelled, took an Exit Try or
        ' raised a caught exception.
        If Not IsNothing(parameters) Then
            parameters.Dispose()
        End If

        If Not IsNothing(dlg) Then
            dlg.Dispose()
        End If
    End Sub
#End Region


#Region "トリミング機能"
    '#################################################################################
    '　メソッド名	    ：TrimImage
    '　機能		        ：トリミング
    '　パラメータ	    ：rect - トリミングする範囲
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub TrimImage(ByVal rect As Rectangle)
        ' rect is in PIC1.Image pixels, at the current zoom, and the crop becomes the new m_image
        ' at that size, shown at scale 1. Example at 1.2: a 120x120 selection gives a 120x120
        ' m_image shown at 120x120. A zero width or height makes new Bitmap throw
        ' ArgumentException.
        Dim image As New Bitmap(rect.Width, rect.Height)
        ' Copies rect out of PIC1.Image 1:1 to the new bitmap's origin, in pixel units. Because
        ' the source is the display image, display-only filters are kept in the crop.
        Dim g As Graphics = Graphics.FromImage(image)
        Dim boundary As New Rectangle(0, 0, rect.Width, rect.Height)
        g.DrawImage(PIC1.Image, boundary, rect, GraphicsUnit.Pixel)
        g.Dispose()
        ' The old working image is released, so the uncropped picture is gone until a reload.
        m_image.Dispose()
        m_image = image
        m_scale = 1
        DrawImage()
    End Sub

    '#################################################################################
    '　メソッド名	    ：PIC1_MouseDown
    '　機能		        ：押した点をトリミング範囲の始点にします
    '　パラメータ	    ：　sender - イベント発生源
    '　　　　　　　　　：e - イベントデータ
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub PIC1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseDown
        ' Selection starts only in trimming mode and once an image is shown.
        If m_trim Then
            If Not IsNothing(PIC1.Image) Then
                ' The start corner is stored here and used by every MouseMove of this drag.
                m_coord = e.Location
                ' A fresh label is created for each press. As a child of PIC1 it draws over the
                ' picture and scrolls with it.
                m_label = New Label
                ' A transparent background with a single border shows only the outline of the
                ' selection.
                m_label.BackColor = Color.Transparent
                m_label.BorderStyle = BorderStyle.FixedSingle
                ' The label has zero size until the first MouseMove gives it one.
                m_label.SetBounds(e.X, e.Y, 0, 0)
                PIC1.Controls.Add(m_label)
            End If
        End If
    End Sub

    '#################################################################################
    '　メソッド名	    ：PIC1_MouseMove
    '　機能		        ：マウスの座標によって操作を決定する
    '　パラメータ	    ：　sender - イベント発生源
    '　　　　　　　　　：e - イベントデータ
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub PIC1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseMove
        If m_trim Then
            ' Moves happen only between press and release, while the label exists.
            If Not IsNothing(m_label) Then
                Dim bScroll As Boolean = False
                '右端まで動かしたら
                If (e.X + PN1.AutoScrollPosition.X) > PN1.ClientSize.Width Then
                    m_scrollPos.X = (PN1.AutoScrollPosition.X - 1) * -1
                    bScroll = True
                ElseIf (e.X + PN1.AutoScrollPosition.X) < 0 Then
                    m_scrollPos.X = (PN1.AutoScrollPosition.X + 1) * -1
                    bScroll = True
                End If

                '下端まで動かしたら
                If (e.Y + PN1.AutoScrollPosition.Y) > PN1.ClientSize.Height Then
                    m_scrollPos.Y = (PN1.AutoScrollPosition.Y - 1) * -1
                    bScroll = True
                ElseIf (e.Y + PN1.AutoScrollPosition.Y) < 0 Then
                    m_scrollPos.Y = (PN1.AutoScrollPosition.Y + 1) * -1
                    bScroll = True
                End If

                ' The panel position is assigned only when an edge was crossed.
                If bScroll Then
                    PN1.AutoScrollPosition = m_scrollPos
                End If

                '左上のラベルの座標
                m_trimRect.X = e.X
                m_trimRect.Y = e.Y

                ' Clamps the dragged corner to the displayed image.
                '左上が x=0、y=0より小さい
                If e.X < 0 Then m_trimRect.X = 0
                If e.Y < 0 Then m_trimRect.Y = 0
                ' The bound is the image width itself, so a selection can reach the right edge
                ' exactly.
                If e.X > PIC1.Image.Width Then m_trimRect.X = PIC1.Image.Width
                If e.Y > PIC1.Image.Height Then m_trimRect.Y = PIC1.Image.Height

                ' Width and height come from the distance to the start corner. Example: start
                ' (50,40) and pointer (20,90) give width 30 and height 50.
                m_trimRect.Width = System.Math.Abs(m_trimRect.X - m_coord.X)
                m_trimRect.Height = System.Math.Abs(m_trimRect.Y - m_coord.Y)

                ' X and Y then take the smaller of the two corners. In the example X stays 20 and
                ' Y becomes 40, so the label sits at (20,40) with size 30x50.
                If m_trimRect.X > m_coord.X Then m_trimRect.X = m_coord.X
                If m_trimRect.Y > m_coord.Y Then m_trimRect.Y = m_coord.Y

                m_label.SetBounds(m_trimRect.X, m_trimRect.Y, m_trimRect.Width, m_trimRect.Height)
            End If
        End If
    End Sub

    '#################################################################################
    '　メソッド名	    ：PIC1_MouseUp
    '　機能		        ：クリックを離すと四角ができ、その中を抽出します
    '　パラメータ	    ：　sender - イベント発生源
    '　　　　　　　　　：e - イベントデータ
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub PIC1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseUp
        If m_trim Then
            If Not IsNothing(m_label) Then
                ' The label's bounds hold the normalised selection from the last MouseMove.
                Dim rect As New Rectangle(m_label.Location, m_label.Size)
                ' Yes crops; No discards the selection.
                If MessageBox.Show(
                    "この範囲を抽出しますか？",
                    "トリミング",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    TrimImage(rect)
                End If

                ' The label is removed after either answer, and setting it to Nothing ends the
                ' drag for MouseMove.
                m_label.Dispose()
                m_label = Nothing
            End If
        End If
    End Sub
#End Region

#Region "明るくする/ 暗くする"
    '#################################################################################
    '　メソッド名	    ：Brighten
    '　機能		        ：明るさを変換する
    '　パラメータ	    ：　Source - 変換元の画像
    '　　　　　　　　　：Alpha - 透明度
    '　戻り値		    ：Sourceの明るさを変換した画像
    '#################################################################################
    Private Function Brighten(ByVal Source As Image, ByVal Alpha As Integer) As Bitmap

        ' Both checks run before any bitmap is allocated.
        If IsNothing(Source) Then
            Throw New NullReferenceException("Sourceに値が設定されていません。")
        End If
        ' The range is limited because the absolute value of Alpha becomes the alpha channel of
        ' the overlay colour.
        If Not (Alpha >= -255 AndAlso Alpha <= 255) Then
            Throw New ArgumentException("Alphaは-255 から255 の範囲で指定してください。")
        End If

        ' The result has the source's size and starts as a plain copy of it.
        Dim result = New Bitmap(Source.Width, Source.Height)
        Dim graph = Graphics.FromImage(result)

        graph.DrawImage(Source, New Point(0, 0))
        Dim brush As SolidBrush
        ' A positive Alpha lays white over the picture at Alpha/255 opacity. At 50 a channel value
        ' of 100 becomes about 100 + 155 × 50/255 ≈ 130.
        If Alpha > 0 Then
            brush = New SolidBrush(Color.FromArgb(Alpha, 255, 255, 255))
            graph.FillRectangle(brush, Source.GetBounds(GraphicsUnit.Pixel))
        Else
            ' Zero or a negative Alpha lays black at -Alpha/255 opacity; -50 turns 100 into about
            ' 100 × (1 − 50/255) ≈ 80. At 0 the overlay is fully transparent and nothing changes.
            brush = New SolidBrush(Color.FromArgb(-Alpha, 0, 0, 0))
            graph.FillRectangle(brush, Source.GetBounds(GraphicsUnit.Pixel))
        End If
        brush.Dispose()
        graph.Dispose()

        Return result

    End Function

#Region "ToolStripButton1_Click()/ToolStripButton2_Click()"
    '#################################################################################
    '　メソッド名	    ：ToolStripButton1_Click
    '　機能		        ：明るくする
    '　パラメータ	    ：　sender - イベント発生源
    '　　　　　　　　　：e - イベントデータ
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' The old display bitmap is kept so it can be disposed once replaced. m_image is not
        ' changed, so a later zoom, turn, flip or reload redraws without the brightening, and
        ' repeated clicks compound on the display.
        Dim source As Image = PIC1.Image
        PIC1.Image = Me.Brighten(PIC1.Image, 50)
        source.Dispose()
        PIC1.Refresh()
    End Sub

    '#################################################################################
    '　メソッド名	    ：ToolStripButton2_Click
    '　機能		        ：暗くする
    '　パラメータ	    ：　sender - イベント発生源
    '　　　　　　　　　：e - イベントデータ
    '　戻り値		    ：なし
    '#################################################################################
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Same as brightening with the opposite sign: a black overlay at 50/255 opacity on the
        ' display image only.
        Dim source As Image = PIC1.Image
        PIC1.Image = Me.Brighten(PIC1.Image, -50)
        source.Dispose()
        PIC1.Refresh()
    End Sub
#End Region

#End Region

#Region "セピア変換"
    '#################################################################################
    '　メソッド名	    ：ToolStripButton3_Click
    '　機能		      ：セピア変換
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        Dim SourceImage As Image = PIC1.Image
        ' Draws onto PIC1.Image itself, so the sepia result replaces the pixels in place and no
        ' new bitmap is made.
        Dim g As Graphics = Graphics.FromImage(SourceImage)

        Dim iat As New ImageAttributes()
        ' GDI+ multiplies the colour as a row vector: new R = r·M00 + g·M10 + b·M20, new G = r·M01
        ' + g·M11 + b·M21, and likewise for B. Mid grey 0.5 becomes about (0.68, 0.60, 0.47), a
        ' warm brown.
        Dim matr As New ColorMatrix()
        matr.Matrix00 = 0.393F
        matr.Matrix01 = 0.349F
        matr.Matrix02 = 0.272F
        matr.Matrix10 = 0.769F
        matr.Matrix11 = 0.686F
        matr.Matrix12 = 0.534F
        matr.Matrix20 = 0.189F
        matr.Matrix21 = 0.168F
        matr.Matrix22 = 0.131F
        ' Alpha passes through unchanged. Results above 1, such as white's red at 0.393 + 0.769 +
        ' 0.189 = 1.351, are clipped to 1.
        matr.Matrix33 = 1.0F
        matr.Matrix44 = 1.0F
        iat.SetColorMatrix(matr)

        g.DrawImage(SourceImage,
        New Rectangle(New Point(), SourceImage.Size),
        0, 0, SourceImage.Width, SourceImage.Height,
        GraphicsUnit.Pixel, iat)
        iat.Dispose()
        g.Dispose()
        ' Refresh is needed because the Image reference did not change, so PIC1 is not otherwise
        ' told that its pixels did.
        PIC1.Refresh()

    End Sub
#End Region

#Region "白黒変換"
    '#################################################################################
    '　メソッド名	    ：Monotone
    '　機能		        ：白黒変換（モノトーン）
    '　パラメータ	    ：　SourceImage - 変換元の画像
    '　戻り値		    ：Monotoneに白黒変換した画像
    '#################################################################################
    Private Function Monotone(ByVal SourceImage As Image) As Bitmap
        ' The output is a new bitmap; the source is not modified.
        Dim DestinationImage As New Bitmap(SourceImage.Width, SourceImage.Height)
        Dim g As Graphics = Graphics.FromImage(DestinationImage)
        Dim iat As New ImageAttributes()
        Dim matr As New ColorMatrix()
        ' Every output channel is 0.333 × (r + g + b), so R, G and B come out equal, which gives
        ' grey. Example: (200,100,30) gives about 110 in each channel, and white gives about 254.
        matr.Matrix00 = 0.333F
        matr.Matrix01 = 0.333F
        matr.Matrix02 = 0.333F
        matr.Matrix10 = 0.333F
        matr.Matrix11 = 0.333F
        matr.Matrix12 = 0.333F
        matr.Matrix20 = 0.333F
        matr.Matrix21 = 0.333F
        matr.Matrix22 = 0.333F
        matr.Matrix33 = 1.0F
        matr.Matrix44 = 1.0F
        iat.SetColorMatrix(matr)
        g.DrawImage(SourceImage,
        New Rectangle(New Point(), SourceImage.Size),
        0, 0, SourceImage.Width, SourceImage.Height,
        GraphicsUnit.Pixel, iat)
        iat.Dispose()
        g.Dispose()
        ' The caller owns the returned bitmap and must dispose it.
        Return DestinationImage
    End Function

    '#################################################################################
    '　メソッド名	    ：ToolStripButton4_Click
    '　機能		        ：白黒変換
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' The display is swapped for the grey version and the old bitmap disposed; m_image is
        ' untouched.
        Dim source As Image = PIC1.Image
        PIC1.Image = Me.Monotone(PIC1.Image)
        source.Dispose()
        Cursor = Cursors.Default
    End Sub
#End Region

#Region "鮮鋭化 / ボカシ"

    '#################################################################################
    '　メソッド名	    ：Sharpen
    '　機能		      ：シャープ化
    '　パラメータ	    :　SourceImage - 変換元の画像
    '               ：  Value - 鮮鋭化の割合
    '　戻り値		  　：SourceImageを鮮鋭化した画像
    '#################################################################################
    Private Function Sharpen(ByVal SourceImage As Image, Optional ByVal Value As Integer = 1) As Bitmap
        ' Maps the requested strength to an odd kernel size: 1 gives 3, 2 gives 5, n gives 2n + 1.
        Value = 3 + 2 * (Value - 1)

        '行列のサイズの大きさに応じる値
        Dim nValue As Integer

        ' VB array bounds are upper indices, so (Value - 1) gives a Value × Value array.
        Dim Kernel(Value - 1, Value - 1) As Integer

        ' Centre index, e.g. 1 for a 3x3 kernel.
        nValue = Value \ 2

        For i As Integer = 0 To (Value - 1)
            For j As Integer = 0 To (Value - 1)
                Kernel(i, j) = -1
            Next
        Next

        ' The centre is Value², so the kernel sums to Value² − (Value² − 1) = 1 and, with weight
        ' 1, flat areas are unchanged: 9·100 − 8·100 = 100. A centre of 200 among 100s gives 1800
        ' − 800 = 1000, clamped to 255.
        Kernel(nValue, nValue) = (Value * Value)

        Return ApplyKernel(SourceImage, Kernel, 1)
    End Function

    '#################################################################################
    '　メソッド名	    ：ApplyKernel
    '　機能		       ：Kernelに 従って画像処理を行います。
    '　パラメータ	   :　SourceImage - 変換元の画像
    '　　　　　　　　　 ：Kernel - 画像糧子
    '　　　　　　　　　 ：Weight - 各RGB値の合計を割る値
    '　　　　　　　　　 ：RUpper - RGB それぞれの値にプラスされる値。 n < 0 で画像全体を暗くします。
    '　　　　　　　　　 ：GUpper - 同上
    '　　　　　　　　　 ：BUpper - 同上
    '　戻り値		        ：SourceImageにKernel に従って画像処理を行った画像
    '#################################################################################
    Private Function ApplyKernel(ByVal SourceImage As Image,
                                 ByVal Kernel As Integer(,),
                                 ByVal Weight As Integer,
                                 Optional ByVal RUpper As Integer = 0,
                                 Optional ByVal GUpper As Integer = 0,
                                 Optional ByVal BUpper As Integer = 0) As Bitmap
        ' For an odd kernel size l this is l − 1, e.g. 2 for 3x3. It shortens the loops so the
        ' kernel never samples outside the image.
        Dim n As Integer = (Kernel.GetLength(0) \ 2) * 2
        Dim R, G, B As Integer
        Dim dotX, dotY As Integer
        Dim l As Integer = Kernel.GetLength(0)
        ' Requires a Bitmap, otherwise CType throws InvalidCastException. Every image the shown
        ' code puts into PIC1 is a Bitmap.
        Dim imgS As Bitmap = CType(SourceImage, Bitmap)
        Dim imgD As New Bitmap(imgS.Width, imgS.Height)
        Dim cl As Color

        ' For 3x3 the loops cover x from 1 to W−2 and y from 1 to H−2. The outer one-pixel frame
        ' is never written and keeps the new Bitmap's initial transparent black.
        For dotY = 1 To (imgS.Height - n)
            For dotX = 1 To (imgS.Width - n)
                R = 0 : G = 0 : B = 0
                For i As Integer = 0 To (l - 1)
                    For j As Integer = 0 To (l - 1)
                        ' The offsets i−1 and j−1 centre a 3x3 kernel on the pixel, with i running
                        ' along x and j along y.
                        cl = imgS.GetPixel((dotX + i - 1), (dotY + j - 1))
                        R += cl.R * Kernel(i, j)
                        G += cl.G * Kernel(i, j)
                        B += cl.B * Kernel(i, j)
                    Next
                Next
                ' The offset is added before dividing. Integer division truncates toward zero and
                ' RGBRange then clamps, e.g. 1005 \ 10 = 100.
                R = RGBRange((R + RUpper) \ Weight)
                G = RGBRange((G + GUpper) \ Weight)
                B = RGBRange((B + BUpper) \ Weight)
                ' FromArgb with three arguments sets alpha to 255, so transparency in the source
                ' is not carried over.
                imgD.SetPixel(dotX, dotY, Color.FromArgb(R, G, B))
            Next
        Next
        Return imgD
    End Function

    '#################################################################################
    '　メソッド名	    ：ToolStripButton5_Click
    '　機能		        ：シャープ化
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' Works pixel by pixel through GetPixel and SetPixel, hence the wait cursor. Only the
        ' display changes; m_image is left as it was.
        PIC1.Image = Me.Sharpen(PIC1.Image)
        Cursor = Cursors.Default
    End Sub

    '#####################################################################################
    '　メソッド名	    ：Blur
    '　機能		      ：ボカシ（ブラーフィルタリング）
    '　パラメータ	    :　SourceImage - 変換元の画像
    '　　　　　　　　　　　Value - ぼかしの幅（ピクセル）
    '　戻り値		  　：SourceImageをblurした画像
    '#####################################################################################
    Private Function Blur(ByVal SourceImage As Image, Optional ByVal Value As Integer = 1) As Bitmap
        ' Same size mapping as Sharpen: 1 gives a 3x3 kernel.
        Value = 3 + 2 * (Value - 1)

        Dim Kernel(Value - 1, Value - 1) As Integer

        Dim n As Integer = Value \ 2

        For i As Integer = 0 To (Value - 1)
            For j As Integer = 0 To (Value - 1)
                Kernel(i, j) = 1
            Next
        Next

        ' The centre counts twice as much as each neighbour.
        Kernel(n, n) = 2

        ' The weight Value² + 1 equals the kernel's sum (8 ones plus 2 gives 10 for 3x3), so flat
        ' areas keep their value: (8·100 + 2·100) \ 10 = 100.
        Return ApplyKernel(SourceImage, Kernel, ((Value * Value) + 1))
    End Function
#End Region

    '#################################################################################
    '　メソッド名	    ：RGBRange
    '　機能		        ：与えられた値を[0,255]の範囲で返す
    '　パラメータ	    :　Value - 与えられた値
    '　戻り値		    :　[0,255]の範囲の値
    '#################################################################################
    Private Function RGBRange(ByVal Value As Integer) As Integer
        ' Examples: −5 gives 0, 300 gives 255, and 128 is returned as it is.
        Select Case Value
            Case Is < 0
                Return 0
            Case Is > &HFF
                Return &HFF
            Case Else
                Return Value
        End Select
    End Function

    '#################################################################################
    '　メソッド名	    ：ToolStripButton6_Click
    '　機能		        ：ボカシ（ブラーフィルタリング）
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' Display-only, like sharpening; m_image keeps the unblurred picture.
        PIC1.Image = Me.Blur(PIC1.Image)
        Cursor = Cursors.Default
    End Sub

    '#################################################################################
    '　メソッド名	    ：Rotate
    '　機能		      ：時計回りに任意の角度に回転
    '　パラメータ	    :　Source - 時計回りに任意の角度に回転する画像
    '　　　　　　　　  :　Degree - 回転する角度
    '　　　　　　　　  :　BackColor - 背景色
    '　戻り値		  　：Sourceを時計回りに任意の角度に回転した画像
    '#################################################################################
    Private Function Rotate(ByVal Source As Image, ByVal Degree As Integer, ByVal BackColor As Color) As Image
        If IsNothing(Source) Then
            Throw New NullReferenceException("Sourceに値が設定されていません。")
        End If

        ' Negative angles become the equivalent clockwise angle: −90 gives 270, −450 gives 270,
        ' and −360 gives 360.
        If (Degree < 0) Then
            Degree = 360 - (-Degree Mod 360)
        End If

        ' RotateFlip works on a clone so the caller's image is not changed; the clone is disposed
        ' at the end.
        Dim src As Image = CType(Source.Clone(), Image)
        '90°単位で回転し、余る分のみDegreeに格納
        Select Case (Degree \ 90) Mod 4
            Case 1
                src.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Degree = Degree Mod 90
            Case 2
                src.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Degree = Degree Mod 90
            Case 3
                src.RotateFlip(RotateFlipType.Rotate270FlipNone)
                Degree = Degree Mod 90
        End Select

        '回転後のサイズを計算する
        Dim nMarginX As Single = CSng(src.Height * Math.Sin(ToRadian(Degree)))
        Dim width As Integer = CInt(src.Width * Math.Cos(ToRadian(Degree)) + nMarginX)
        Dim height As Integer = CInt(src.Height * Math.Cos(ToRadian(Degree)) + (src.Width * Math.Sin(ToRadian(Degree))))

        Dim bmp As New Bitmap(width, height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim matrix As New System.Drawing.Drawing2D.Matrix()
        Dim brush As New SolidBrush(BackColor)
        ' The background colour shows in the corners that the turned picture does not cover.
        g.FillRectangle(brush, bmp.GetBounds(GraphicsUnit.Pixel))
        ' Matrix.Rotate prepends by default, so points are turned first and then shifted right by
        ' nMarginX. A positive angle turns clockwise on screen, which swings the bottom-left
        ' corner left by H·sinθ; the shift brings it back to x = 0.
        matrix.Translate(nMarginX, 0)
        matrix.Rotate(Degree)
        g.Transform = matrix
        g.DrawImage(src, New Point(0, 0))
        brush.Dispose()
        matrix.Dispose()
        g.Dispose()
        src.Dispose()

        ' The caller owns the returned bitmap.
        Return bmp
    End Function

    '#################################################################################
    '　メソッド名	    ：ToRadian
    '　機能		      : 度数法の値をラジアンに変換する
    '　パラメータ	    : Degrees - 変換元の度数法の値
    '　戻り値		  　：ラジアン値
    '#################################################################################
    Private Shared Function ToRadian(ByVal Degrees As Double) As Double
        ' Example: 90 gives π/2.
        Return Math.PI / 180 * Degrees
    End Function

    '#################################################################################
    '　メソッド名	    :ToolStripButton7_Click
    '　機能		      :　任意方向に任意の角度に回転
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        If IsNothing(PIC1.Image) Then Exit Sub

        Dim num As Integer

        ' Only whole numbers from −360 to 360 are accepted; anything else shows the angle error.
        If Integer.TryParse(ToolStripTextBox1.Text, num) AndAlso num >= -360 AndAlso num <= 360 Then
            ' The angle is applied to PIC1.Image, so the result keeps the current zoom and any
            ' display-only filters.
            PIC1.Image = Rotate(PIC1.Image, num, Color.Black)
            ' The old working image is released before the rotated copy replaces it.
            m_image.Dispose()
            ' m_image becomes a copy of the rotated display image at PIC1's size, so the scale goes
            ' back to 1; PIC1 is not redrawn from it here.
            m_image = New Bitmap(PIC1.Image)
            m_scale = 1
        Else
            MessageBox.Show("数字を入力してください。", "角度エラー")
        End If
    End Sub

    '#################################################################################
    '　メソッド名	    ：ToolStripButton8_Click
    '　機能		      ：トリミングする
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Trimming mode is switched on; the drag handlers on PIC1 do the rest.
        m_trim = True
    End Sub

    '#################################################################################
    '　メソッド名	    ：ToolStripButton9_Click
    '　機能		      ：開く
    '　パラメータ	    :　sender - イベント発生源
    '　　　　　　　　　:　e - イベントデータ
    '　戻り値		  　：なし
    '#################################################################################
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ' On Cancel nothing changes. On OK the new path is stored and the image reloaded at scale
        ' 1.
        Dim result = OpenFileDialog1.ShowDialog()

        If result = DialogResult.OK Then
            m_path = OpenFileDialog1.FileName
            Me.InitializeImage()
        End If
    End Sub

    ''' <summary>
    ''' Stamps a date read from the metadata of the file at m_path onto the display image, near its
    ''' bottom-right corner.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        If IsNothing(PIC1.Image) Then Exit Sub

        ' The file is opened again to read its property items. It is disposed on both ways out:
        ' inside the loop before Exit Sub, and after the loop.
        Dim bmpImage As Bitmap = New Bitmap(m_path)
        Dim pItem As PropertyItem
        For Each pItem In bmpImage.PropertyItems
            ' The first property with id &H9003 and type 2 is used. Its value is read as text.
            If pItem.Id = &H9003 And pItem.Type = 2 Then
                ' The raw bytes are decoded as ASCII; the trailing null characters are removed on
                ' the next line.
                Dim buf As String = System.Text.Encoding.ASCII.GetString(pItem.Value)
                'ヌル文字を取り除く
                buf = buf.Trim(Chr(0))
                ' Text that is no date in the EXIF form, such as 0000:00:00 00:00:00 from a camera
                ' whose clock was never set, counts as no tag; the text drawn is buf.
                Dim dt As DateTime
                If Not DateTime.TryParseExact(buf, "yyyy:MM:dd HH:mm:ss", Nothing, Globalization.DateTimeStyles.None, dt) Then Exit For
                ' Draws directly on PIC1.Image, so the stamp lands on the zoomed display bitmap.
                Dim g As Graphics = System.Drawing.Graphics.FromImage(PIC1.Image)
                ' Sizes come from PIC1.Image, the picture drawn on. The font height is 1/40 of its
                ' height, and the text starts H/4 in from the right edge and 38.5/40 down. Example
                ' for 4000x3000: a 75 px font at (3250, 2887.5).
                Dim fnt As Font = New Font("MS UI Gothic", CSng(PIC1.Image.Height / 40), FontStyle.Bold, GraphicsUnit.Pixel)
                ' Dark red at alpha 192/255, about 75 % opaque, so the picture shows faintly
                ' through the text.
                Dim brushRed As SolidBrush = New SolidBrush(Color.FromArgb(192, 192, 0, 0))
                g.DrawString(buf, fnt, brushRed, CSng(PIC1.Image.Width - (PIC1.Image.Height / 4)), CSng(PIC1.Image.Height / 40 * 38.5))
                '資源破棄
                brushRed.Dispose()
                fnt.Dispose()
                g.Dispose()
                ' Disposed here because the Exit Sub below skips the dispose after the loop.
                bmpImage.Dispose()

                ' The Image reference is unchanged, so PIC1 must be told to repaint.
                PIC1.Invalidate()
                ' The old working image is released before the stamped copy replaces it.
                m_image.Dispose()
                ' m_image is replaced by a copy of the stamped display image, so it takes PIC1's
                ' size and the scale goes back to 1.
                m_image = New Bitmap(PIC1.Image)
                m_scale = 1

                ' Leaving here skips the error message below.
                Exit Sub

            End If

        Next
        ' Reached when no matching tag, or no date in it, exists.
        bmpImage.Dispose()
        ' Shown both when no matching tag exists and when its text is not a date.
        MessageBox.Show("Exif情報がありません。", "日付エラー")
    End Sub


#Region "メニュー機能"
#Region "ファイル(F)"
    'ファイルを開く
    Private Sub TS1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS1.Click
        ' Same as ToolStripButton9: the new path is taken and the image reloaded only on OK.
        Dim result = OpenFileDialog1.ShowDialog()

        If result = DialogResult.OK Then
            m_path = OpenFileDialog1.FileName
            Me.InitializeImage()
        End If
    End Sub

    '名前をつけて全てのデータを保存
    Private Sub TS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS2.Click
        ' SaveImage performs the same check, so this only returns a little earlier.
        If IsNothing(PIC1.Image) Then Exit Sub
        SaveImage()
    End Sub

    '画面のプレビュー
    Private Sub TS3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS3.Click
        ' The preview renders through PrintDocument1_PrintPage.
        PrintPreviewDialog1.Document = PrintDocument1
        ' The controller held before the preview is put back after it, so later Print calls from
        ' TS4 and TS6 use it.
        Dim controller = PrintDocument1.PrintController
        PrintPreviewDialog1.ShowDialog()
        PrintDocument1.PrintController = controller
    End Sub

    '画面の印刷
    Private Sub TS4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS4.Click
        ' A new PrinterSettings is made each time, so earlier choices are not kept; OK gives the
        ' chosen ones to PrintDocument1.
        PrintDialog1.PrinterSettings = New Printing.PrinterSettings
        ' Lets the user pick Selection in the dialog; PrintPage does not read the chosen range and
        ' prints one page regardless.
        PrintDialog1.AllowSelection = True
        Dim result = PrintDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            ' The dialog's choices are copied so that Print uses the selected printer.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' Print raises PrintPage once, since it sets HasMorePages to False.
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        If IsNothing(PIC1.Image) Then Exit Sub
        ' Prints a copy of m_image, so the page shows the unscaled working picture without zoom or
        ' display-only filters. It is placed at the top-left of the margins and not scaled to fit.
        Dim img As Image = New Bitmap(m_image)
        e.Graphics.DrawImage(img, e.MarginBounds.Left, e.MarginBounds.Top)
        ' Everything fits on one page as far as this handler is concerned.
        e.HasMorePages = False
        img.Dispose()
    End Sub

    Private Sub TS5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS5.Click
        Me.Close()
    End Sub

    '印刷設定
    Private Sub TS6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS6.Click
        ' A new PageSettings is made each time, so earlier page choices are not kept.
        PageSetupDialog1.PageSettings = New Printing.PageSettings
        Dim result = PageSetupDialog1.ShowDialog

        ' OK prints at once, on the chosen page.
        If result = Windows.Forms.DialogResult.OK Then
            ' The chosen paper and margins become e.MarginBounds in PrintPage.
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            PrintDocument1.Print()
        End If
    End Sub
#End Region

#Region "ヘルプ(H)"
    Private Sub TS7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS7.Click
        ' ShowDialog blocks this form until the about box is closed.
        Dim AB As New AboutBox1
        AB.ShowDialog()
    End Sub
#End Region

#End Region

#End Region
End Class
