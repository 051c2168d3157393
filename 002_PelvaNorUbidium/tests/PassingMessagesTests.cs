/*
 * Checks PassingRequest and PassingResponse against the descriptor built in
 * ServicePassingReflection. Every oneof case must survive binary, JSON and clone round trips as an
 * equal but separate object, and empty or unset messages must differ from set ones. Each field's
 * number, property name and CLR type must also agree with the generated constants. EachCase feeds
 * one message per oneof case into the round-trip theory.
 */
using Google.Protobuf;
using Google.Protobuf.Reflection;
using PelvaNor.Ubidium;
using Xunit;

public class PassingMessagesTests {
  public static TheoryData<IMessage> EachCase => new TheoryData<IMessage> {
    new PassingRequest { Get = new CmdGetPassings() },
    new PassingRequest { Stop = new CmdStopPassings() },
    new PassingRequest { Ack = new CmdAckPassing() },
    new PassingResponse { Error = new Error() },
    new PassingResponse { Passing = new Passing() },
    new PassingResponse { Welcome = new Welcome() },
  };

  [Theory, MemberData(nameof(EachCase))]
  public void EachCaseSurvivesBinaryAndJsonRoundTripsAndClones(IMessage message) {
    var descriptor = message.Descriptor;
    // GetCaseFieldDescriptor yields the field currently set in the only oneof, or null when none
    // is set, so the next assertion confirms that each sample really picks a case.
    var chosen = descriptor.Oneofs[0].Accessor.GetCaseFieldDescriptor(message);
    Assert.NotNull(chosen);
    // IMessage exposes no Clone, so the clone copy casts to the concrete type first.
    var copies = new[] {
      descriptor.Parser.ParseFrom(message.ToByteArray()),
      JsonParser.Default.Parse(JsonFormatter.Default.Format(message), descriptor),
      message is PassingRequest request ? request.Clone() : (IMessage) ((PassingResponse) message).Clone(),
    };
    foreach (var copy in copies) {
      // Field descriptors are shared objects, so Assert.Same confirms the copy chose the same
      // case. NotSame on the nested value shows that the copy holds a rebuilt message, not the
      // original instance.
      Assert.Same(chosen, descriptor.Oneofs[0].Accessor.GetCaseFieldDescriptor(copy));
      Assert.Equal(message, copy);
      Assert.Equal(message.GetHashCode(), copy.GetHashCode());
      Assert.NotSame(chosen.Accessor.GetValue(message), chosen.Accessor.GetValue(copy));
    }
    // ToString prints JSON keyed by the chosen field's JsonName, so a Get request is expected as {
    // "get": { } }.
    Assert.Equal($"{{ \"{chosen.JsonName}\": {{ }} }}", message.ToString());
  }

  [Fact]
  public void EmptyInputParsesToNoneAndOtherCasesDiffer() {
    Assert.Equal(PassingRequest.CmdOneofCase.None, PassingRequest.Parser.ParseFrom(new byte[0]).CmdCase);
    Assert.Equal(PassingResponse.ResponseOneofCase.None, PassingResponse.Parser.ParseFrom(new byte[0]).ResponseCase);
    Assert.NotEqual(new PassingRequest { Get = new CmdGetPassings() }, new PassingRequest { Ack = new CmdAckPassing() });
    // An unset oneof must differ from one set to an empty message, even though the nested message
    // carries no data.
    Assert.NotEqual(new PassingRequest(), new PassingRequest { Stop = new CmdStopPassings() });
    Assert.NotEqual(new PassingResponse { Error = new Error() }, new PassingResponse { Welcome = new Welcome() });
    Assert.NotEqual(new PassingResponse(), new PassingResponse { Passing = new Passing() });
  }

  [Theory]
  [InlineData("PassingRequest", "get", PassingRequest.GetFieldNumber, "Get")]
  [InlineData("PassingRequest", "stop", PassingRequest.StopFieldNumber, "Stop")]
  [InlineData("PassingRequest", "ack", PassingRequest.AckFieldNumber, "Ack")]
  [InlineData("PassingResponse", "error", PassingResponse.ErrorFieldNumber, "Error")]
  [InlineData("PassingResponse", "passing", PassingResponse.PassingFieldNumber, "Passing")]
  [InlineData("PassingResponse", "welcome", PassingResponse.WelcomeFieldNumber, "Welcome")]
  public void DescriptorFieldNumbersMatchTheConstants(string message, string field, int number, string property) {
    var descriptor = ServicePassingReflection.Descriptor.FindTypeByName<MessageDescriptor>(message);
    var fieldDescriptor = descriptor.FindFieldByName(field);
    Assert.Equal(number, fieldDescriptor.FieldNumber);
    Assert.Equal(property, fieldDescriptor.PropertyName);
    // This ties the TypeName string written in Message to the CLR type of the generated property,
    // so a wrong type name would fail here.
    Assert.Equal(descriptor.ClrType.GetProperty(property).PropertyType, fieldDescriptor.MessageType.ClrType);
  }
}
