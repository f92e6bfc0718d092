package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[a-zA-Z]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckHalfLetter {
	String message() default "半角英字で入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
