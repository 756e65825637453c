// Stand-in for connectiontest.jar, the Java collector's connection test, which is not part of this
// repository. The properties tool (006) runs "java -jar connectiontest.jar" in the install folder
// after saving CertMgmtJ.properties there; this program reads that file, decrypts the password as
// the library does (TripleDES, CBC, PKCS padding, base64), opens the JDBC connection it describes,
// and exits 0 on success or 1 with the reason on standard error.
import java.io.File;
import java.sql.Connection;
import java.sql.DriverManager;
import java.util.Base64;
import javax.crypto.Cipher;
import javax.crypto.spec.IvParameterSpec;
import javax.crypto.spec.SecretKeySpec;
import javax.xml.parsers.DocumentBuilderFactory;
import org.w3c.dom.Node;

public class ConnectionTest {
    public static void main(String[] args) {
        try {
            String driver = "", url = "", user = "", password = "";
            Node info = DocumentBuilderFactory.newInstance().newDocumentBuilder()
                .parse(new File("CertMgmtJ.properties")).getElementsByTagName("ConnectionInfo").item(0);
            for (Node n = info.getFirstChild(); n != null; n = n.getNextSibling()) {
                String value = n.getTextContent().trim();
                switch (n.getNodeName().toUpperCase()) {
                    case "DRIVER": driver = value; break;
                    case "CONNECTION": url = value; break;
                    case "USERID": user = value; break;
                    case "PASSWORD": password = decrypt(value); break;
                }
            }
            try {
                Class.forName(driver);
            } catch (ClassNotFoundException e) {
                // A JDBC 4 driver on the class path registers itself for its URLs.
            }
            try (Connection connection = DriverManager.getConnection(url, user, password)) {
                System.out.println("Connection succeeded: " + url);
            }
        } catch (Exception e) {
            System.err.println("Connection failed: " + e.getMessage());
            System.exit(1);
        }
    }

    static String decrypt(String text) throws Exception {
        byte[] key = new byte[24], iv = new byte[8];
        for (int i = 0; i < 24; i++) key[i] = (byte) (i + 1);
        for (int i = 0; i < 8; i++) iv[i] = (byte) (i + 1);
        Cipher cipher = Cipher.getInstance("DESede/CBC/PKCS5Padding");
        cipher.init(Cipher.DECRYPT_MODE, new SecretKeySpec(key, "DESede"), new IvParameterSpec(iv));
        return new String(cipher.doFinal(Base64.getDecoder().decode(text)), "UTF-8");
    }
}
