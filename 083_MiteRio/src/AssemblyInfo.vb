Imports System.Reflection
Imports System.Runtime.InteropServices

' 一般的なアセンブリ情報は、以下の属性セットを使用して制御されます。
' アセンブリに関連付けられている情報を変更するには、
' これらの属性の値を変更します。
<Assembly: AssemblyTitle("FkHB_M52")> 
<Assembly: AssemblyDescription("")> 
<Assembly: AssemblyCompany("ASTEM株式会社")> 
<Assembly: AssemblyProduct("FkHB_M52")> 
<Assembly: AssemblyCopyright("Copyright ©  2017")> 
<Assembly: AssemblyTrademark("")> 

' Visible を False に設定すると、このアセンブリ内の型は COM コンポーネントから 
' 参照不能になります。COM からこのアセンブリ内の型にアクセスする場合は、
' その型の Visible 属性を True に設定してください。
<Assembly: ComVisible(True)> 

' このプロジェクトが COM に公開される場合、次の GUID が型ライブラリの ID になります。
<Assembly: Guid("03287770-3c64-497e-8f07-2a151a6c525b")> 

' アセンブリのバージョン情報は、以下の 4 つの値で構成されています。
'
'      メジャー バージョン
'      マイナー バージョン
'      ビルド番号
'      リビジョン
'
<Assembly: AssemblyVersion("1.0.2022.0")> 
<Assembly: AssemblyFileVersion("1.0.2022.0")> 
