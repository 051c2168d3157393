using System;
using Google.Protobuf;
using PelvaNor.Ubidium;

// Builds a PassingRequest that acknowledges a passing, sends it through the wire format and prints it as JSON.
class Program {
  static void Main() {
    var request = new PassingRequest { Ack = new CmdAckPassing() };
    byte[] bytes = request.ToByteArray();
    var parsed = PassingRequest.Parser.ParseFrom(bytes);
    Console.WriteLine($"{bytes.Length} bytes, case {parsed.CmdCase}: {JsonFormatter.Default.Format(parsed)}");
  }
}
