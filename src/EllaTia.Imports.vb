Imports System.IO 'ファイルアクセス用
Imports System.Xml 'XML設定ファイル用
Imports System.Text 'UTF8用
Imports System.Threading 'スレッド
Imports MiveLio.Dawing2DBeldelor


Partial Public Class EllaTia : Inherits System.Windows.Forms.Form

End Class
