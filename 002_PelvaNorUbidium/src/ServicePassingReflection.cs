/*
 * Builds the descriptor for service_passing.proto at run time from a FileDescriptorProto assembled
 * in code. Message and Enum produce the message and enum entries, and the static constructor
 * serializes the whole file and passes it to FileDescriptor.FromGeneratedCode. That call also
 * receives the descriptor of the messages file this one depends on and the CLR types to bind.
 * Descriptor is set once, when the class is first used, and the PassingRequest and PassingResponse
 * descriptors are then reachable through it.
 */
using pb = global::Google.Protobuf;
using pbr = global::Google.Protobuf.Reflection;

namespace PelvaNor.Ubidium {

  /// <summary>
  /// Reflection information for service_passing.proto: the messages PassingRequest and PassingResponse
  /// and the enums Key and BatteryState, on top of the generated service_passing_messages.proto.
  /// </summary>
  public static partial class ServicePassingReflection {

    /// <summary>File descriptor for service_passing.proto</summary>
    public static pbr::FileDescriptor Descriptor { get; }

    static ServicePassingReflection() {
      var file = new pbr::FileDescriptorProto {
        Name = "service_passing.proto",
        Package = "PelvaNor.Ubidium",
        Dependency = { global::PelvaNor.Ubidium.ServicePassingMessagesReflection.Descriptor.Name },
        MessageType = {
          Message("PassingRequest", "cmd", "get", "CmdGetPassings", "stop", "CmdStopPassings", "ack", "CmdAckPassing"),
          Message("PassingResponse", "response", "error", "Error", "passing", "Passing", "welcome", "Welcome"),
        },
        EnumType = { Enum(typeof(global::PelvaNor.Ubidium.Key)), Enum(typeof(global::PelvaNor.Ubidium.BatteryState)) },
        Options = new pbr::FileOptions { CsharpNamespace = "PelvaNor.Ubidium" },
        Syntax = "proto3",
      };
      // The library pairs these arrays by position. So the dependency array must hold the
      // descriptor whose Name went into Dependency, the nested GeneratedClrTypeInfo entries must
      // follow MessageType order, and their property names must follow field order. "Cmd" and
      // "Response" name the oneof properties.
      Descriptor = pbr::FileDescriptor.FromGeneratedCode(pb::MessageExtensions.ToByteArray(file),
          new pbr::FileDescriptor[] { global::PelvaNor.Ubidium.ServicePassingMessagesReflection.Descriptor },
          new pbr::GeneratedClrTypeInfo(new[] { typeof(global::PelvaNor.Ubidium.Key), typeof(global::PelvaNor.Ubidium.BatteryState) }, null, new pbr::GeneratedClrTypeInfo[] {
            new pbr::GeneratedClrTypeInfo(typeof(global::PelvaNor.Ubidium.PassingRequest), global::PelvaNor.Ubidium.PassingRequest.Parser, new[]{ "Get", "Stop", "Ack" }, new[]{ "Cmd" }, null, null, null),
            new pbr::GeneratedClrTypeInfo(typeof(global::PelvaNor.Ubidium.PassingResponse), global::PelvaNor.Ubidium.PassingResponse.Parser, new[]{ "Error", "Passing", "Welcome" }, new[]{ "Response" }, null, null, null)
          }));
    }

    /// <summary>A message whose only fields, numbered from 1, are those of one oneof: field name, message type, ...</summary>
    private static pbr::DescriptorProto Message(string name, string oneof, params string[] fields) {
      var message = new pbr::DescriptorProto { Name = name, OneofDecl = { new pbr::OneofDescriptorProto { Name = oneof } } };
      for (int i = 0; i < fields.Length; i += 2) {
        message.Field.Add(new pbr::FieldDescriptorProto {
          // Pairs are read two at a time, so i = 0, 2, 4 give numbers 1, 2, 3; for PassingResponse
          // that makes error 1, passing 2 and welcome 3. OneofIndex 0 puts every field in the
          // single oneof, and the leading dot makes TypeName fully qualified.
          Name = fields[i], JsonName = fields[i], Number = i / 2 + 1, OneofIndex = 0,
          Label = pbr::FieldDescriptorProto.Types.Label.Optional,
          Type = pbr::FieldDescriptorProto.Types.Type.Message,
          TypeName = ".PelvaNor.Ubidium." + fields[i + 1],
        });
      }
      return message;
    }

    /// <summary>An enum whose values are the members of the CLR enum under their [OriginalName].</summary>
    private static pbr::EnumDescriptorProto Enum(global::System.Type clrType) {
      var enumType = new pbr::EnumDescriptorProto { Name = clrType.Name };
      // The public static fields of an enum type are exactly its members, so the instance field
      // that holds the value is skipped. Each member must carry [OriginalName], whose text becomes
      // the proto value name, and its boxed value is unboxed to int for the number.
      foreach (var member in clrType.GetFields(global::System.Reflection.BindingFlags.Public | global::System.Reflection.BindingFlags.Static)) {
        enumType.Value.Add(new pbr::EnumValueDescriptorProto {
          Name = ((pbr::OriginalNameAttribute) global::System.Attribute.GetCustomAttribute(member, typeof(pbr::OriginalNameAttribute))).Name,
          Number = (int) member.GetValue(null),
        });
      }
      return enumType;
    }
  }
}
