// Example: encrypts a text with AES and decrypts it again, then prints the secret's one-time
// password of each type for the current minute, formatted as CATWinToken shows them.
using System;
using Cat.Cryptography;

class Program
{
    static int Main(string[] args)
    {
        if (args.Length != 4)
        {
            Console.Error.WriteLine("usage: Example TEXT PASSWORD SALT SECRET");
            return 2;
        }

        string encrypted = AES.EncryptString(args[0], args[1], args[2]);
        string decrypted = AES.DecryptString(encrypted, args[1], args[2]);
        if (new AES().ErrorMsg.Length > 0)
        {
            Console.Error.WriteLine("AES failed: " + new AES().ErrorMsg);
            return 1;
        }
        Console.WriteLine("Encrypted: " + encrypted);
        Console.WriteLine("Decrypted: " + decrypted);

        SecretData secret = new SecretData(args[3]);
        Console.WriteLine("OTP (SHA-1):      " + secret.CreateOtp(3, 0).HexString().ToLower());
        Console.WriteLine("Fixed:            " + secret.CreateOtp(3, 1).GetString());
        Console.WriteLine("NOTP (HMAC-SHA1): " + secret.CreateOtp(3, 2).GetSpecialNumericValue(6));
        return 0;
    }
}
